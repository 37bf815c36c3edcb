/* Stands in for chkNet.dll, the vendor's network licence key client.
   No licence server is ever reachable: init answers "no server" (< 0), and the other calls fail. */
#define NS_NO_SERVER (-1)

int sentiNetInit(int devId, int *handle) { (void)devId; if (handle) *handle = 0; return NS_NO_SERVER; }
int checkNetSentinelPro(int *handle) { (void)handle; return NS_NO_SERVER; }
int closeNetSentinelPro(int *handle) { (void)handle; return NS_NO_SERVER; }
