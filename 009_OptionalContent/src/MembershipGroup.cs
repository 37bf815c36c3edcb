using WebSupergoo.ABCpdf12.Objects;

namespace OptionalContent
{
  /// <summary>
  /// Optional content membership dictionary (visibility decided by other groups).
  /// </summary>
  internal class MembershipGroup
  {
    /// <summary>
    /// Registers this group in the page's /Resources /Properties and returns its resource name.
    /// </summary>
    public string AddToPage(Page page)
    {
      return Group.AddToPage(page, this);
    }
  }
}
