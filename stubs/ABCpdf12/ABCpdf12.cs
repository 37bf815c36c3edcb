// Stands in for the ABCpdf12 PDF library (WebSupergoo.ABCpdf12), which cannot be had here: a document
// holding its objects, pages whose content is a list of streams, and a page's resource dictionary.
// Only what 009_OptionalContent and its example use; it keeps the objects in memory and writes no file.
using System.Collections.Generic;
using System.IO;
using WebSupergoo.ABCpdf12.Atoms;
using WebSupergoo.ABCpdf12.Objects;

namespace WebSupergoo.ABCpdf12
{
	/// <summary>A PDF document.</summary>
	public class Doc
	{
		public Doc() { ObjectSoup = new ObjectSoup(this); }

		/// <summary>All objects of the document, by ID.</summary>
		public ObjectSoup ObjectSoup { get; }

		/// <summary>Adds an empty page and returns its object ID.</summary>
		public int AddPage() { return new Page(ObjectSoup).ID; }
	}
}

namespace WebSupergoo.ABCpdf12.Atoms
{
	/// <summary>A PDF dictionary (name to value).</summary>
	public class DictAtom : Dictionary<string, object> { }
}

namespace WebSupergoo.ABCpdf12.Objects
{
	/// <summary>The objects of one document; IDs start at 1.</summary>
	public class ObjectSoup
	{
		private readonly List<IndirectObject> _objects = new List<IndirectObject>();
		internal ObjectSoup(Doc doc) { Doc = doc; }
		public Doc Doc { get; }
		public IndirectObject this[int id] { get { return _objects[id - 1]; } }
		internal int Add(IndirectObject obj) { _objects.Add(obj); return _objects.Count; }
	}

	/// <summary>An object of the document, numbered when made.</summary>
	public class IndirectObject
	{
		protected IndirectObject(ObjectSoup soup) { Doc = soup.Doc; ID = soup.Add(this); }
		public int ID { get; }
		public Doc Doc { get; }
	}

	/// <summary>A stream object holding its bytes.</summary>
	public class StreamObject : IndirectObject
	{
		private readonly byte[] _data;
		public StreamObject(ObjectSoup soup, byte[] data) : base(soup) { _data = (byte[])data.Clone(); }
		public byte[] GetData() { return (byte[])_data.Clone(); }
	}

	/// <summary>A page: its content is its layers' streams in order; Resources is its /Resources dictionary.</summary>
	public class Page : IndirectObject
	{
		private readonly List<StreamObject> _layers = new List<StreamObject>();
		internal Page(ObjectSoup soup) : base(soup) { }
		public DictAtom Resources { get; } = new DictAtom();

		/// <summary>Appends a stream to the page's content.</summary>
		public void AddLayer(StreamObject layer) { _layers.Add(layer); }

		/// <summary>The page's content stream: its layers' bytes joined.</summary>
		public byte[] GetContentData()
		{
			var all = new MemoryStream();
			foreach (var layer in _layers) { var d = layer.GetData(); all.Write(d, 0, d.Length); }
			return all.ToArray();
		}
	}
}
