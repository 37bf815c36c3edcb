namespace OptionalContent
{
  /// <summary>
  /// The document's optional content properties, given to each <c>Writer</c>.
  /// </summary>
  internal class Properties
  {
  }
}
