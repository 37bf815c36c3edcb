using WebSupergoo.ABCpdf12;
using WebSupergoo.ABCpdf12.Atoms;
using WebSupergoo.ABCpdf12.Objects;

namespace OptionalContent
{
  //
  // Internal Optional Content class, which provides some basic methods for
  // writing optional content groups into a PDF, particularly supporting a
  // more flexible generation of the resulting page content stream
  //
  /// <summary>
  /// Optional content object. 
  /// </summary>
  internal class Writer
	{
		private Properties _oc = null;
		private Page _page = null;
		int _depth;

		private Writer()
		{
		}

		/// <summary>
		/// Creates a new <c>Writer</c> object.
		/// </summary>
		public Writer(Properties oc, Page page)
		{
			_oc = oc;
			_page = page;
		}

		~Writer()
		{
		}

    /// <summary>
    /// Returns the number of nested optional content groups in this writer.
    /// </summary>
		public int Depth
		{
			get
			{
				return _depth;
			}
		}

    /// <summary>
    /// Registers an OC <c>Group</c> in the active page, and returns a
    /// <c>Layer</c> object wrapping both the group and its resource name
    /// </summary>
    /// <param name="group">An optional content <c>Group</c></param>
    /// <returns>The new <c>Layer</c></returns>
		public Layer AddGroup(Group group)
		{
			// StartLayer writes this resource name into the content, so it is kept with the group.
			string resourceName = group.AddToPage(_page);
			return new Layer(group, resourceName);
		}

    /// <summary>
    /// Registers an OC <c>MembershipGroup</c> in the active page, and returns a
    /// <c>Layer</c> object wrapping both the group and its resource name
    /// </summary>
    /// <param name="group">An optional content <c>MembershipGroup</c></param>
    /// <returns>The new <c>Layer</c></returns>
		public Layer AddGroup(MembershipGroup group)
		{
			string resourceName = group.AddToPage(_page);
			return new Layer(group, resourceName);
		}

		public void StartLayer(Layer layer)
		{
			_page.AddLayer(MakeLayerStart(_page, layer.ResourceName));
			// Depth counts layers opened but not yet closed, starting at zero.
			++_depth;
		}

		public void EndLayer()
		{
			// EMC closes the innermost open BDC. Depth is not checked here, so callers keep each
			// EndLayer paired with an earlier StartLayer.
			_page.AddLayer(MakeLayerEnd(_page));
			--_depth;
		}

		static private StreamObject MakeLayerStart(Page page, string name)
		{
			// Marks content as optional under the resource name that AddToPage gave the group on
			// this page, so the Layer should come from AddGroup on the same page.
			byte[] layerStartData = System.Text.Encoding.UTF7.GetBytes("/OC /" + name + " BDC\r\n");
			return new StreamObject(page.Doc.ObjectSoup, layerStartData);
		}

		static private StreamObject MakeLayerEnd(Page page)
		{
			byte[] layerEndData = System.Text.Encoding.UTF7.GetBytes("EMC\r\n");
			return new StreamObject(page.Doc.ObjectSoup, layerEndData);
		}
	}

}
