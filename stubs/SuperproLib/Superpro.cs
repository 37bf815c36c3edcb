// Stands in for SuperproLib (the vendor's wrapper over the local licence dongle driver).
// The driver answers, but no dongle is ever attached: every unit search and read reports "unit not found".
namespace SuperproLib
{
    public static class Superpro
    {
        public const short SP_SUCCESS = 0;
        public const short SP_INVALID_PACKET = 2;
        public const short SP_UNIT_NOT_FOUND = 3;

        /// <summary>The driver's request packet (its size is what the caller formats).</summary>
        public static byte[] packet = new byte[4112];

        /// <summary>Formats the packet for len bytes; fails when the packet is smaller.</summary>
        public static short RNBOsproFormatPacket(byte[] p, ref int len)
        {
            if (p == null || len > p.Length) return SP_INVALID_PACKET;
            p[0] = 1;
            return SP_SUCCESS;
        }

        /// <summary>Initialises a formatted packet.</summary>
        public static short RNBOsproInitialize(byte[] p)
        {
            return p != null && p[0] == 1 ? SP_SUCCESS : SP_INVALID_PACKET;
        }

        public static short RNBOsproFindFirstUnit(byte[] p, int developerId) { return SP_UNIT_NOT_FOUND; }

        public static short RNBOsproFindNextUnit(byte[] p) { return SP_UNIT_NOT_FOUND; }

        public static short RNBOsproRead(byte[] p, short address, ref int value) { return SP_UNIT_NOT_FOUND; }
    }
}
