using WebSupergoo.ABCpdf12.Atoms;
using WebSupergoo.ABCpdf12.Objects;

namespace OptionalContent
{
  /// <summary>
  /// Optional content group (a layer that can be shown or hidden).
  /// </summary>
  internal class Group
  {
    /// <summary>
    /// Registers this group in the page's /Resources /Properties and returns its resource name.
    /// </summary>
    public string AddToPage(Page page)
    {
      return AddToPage(page, this);
    }

    // Names are OC1, OC2, ... : the first free one on the page.
    internal static string AddToPage(Page page, object group)
    {
      object found;
      if (!page.Resources.TryGetValue("Properties", out found))
        page.Resources["Properties"] = found = new DictAtom();
      DictAtom properties = (DictAtom)found;
      int n = properties.Count;
      string name;
      do name = "OC" + ++n; while (properties.ContainsKey(name));
      properties[name] = group;
      return name;
    }
  }
}
