namespace OptionalContent
{
  /// <summary>
  /// A group registered on a page, with its resource name there.
  /// </summary>
  internal class Layer
  {
    private readonly object _group;

    public Layer(Group group, string resourceName) : this((object)group, resourceName) { }

    public Layer(MembershipGroup group, string resourceName) : this((object)group, resourceName) { }

    private Layer(object group, string resourceName)
    {
      _group = group;
      ResourceName = resourceName;
    }

    public string ResourceName { get; }
  }
}
