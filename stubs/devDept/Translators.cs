// Stand-in for the commercial 3D CAD control library (namespaces devDept.*), written from the way
// 021_Bridavel calls it. This file: devDept.Eyeshot.Translators and devDept.Serialization, the file
// readers and writers. The program's own model files (.eye) are written and read in a plain XML
// format of this stand-in (see EyeFormat below); files of the commercial library cannot be read.
// WriteSTL writes ASCII STL, ReadSTL reads it back. Other foreign formats are not available.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using devDept.Eyeshot.Control;
using devDept.Eyeshot.Entities;
using devDept.Geometry;

namespace devDept.Serialization
{
    public enum contentType { Geometry, GeometryAndTessellation, Native, Tessellation }
    public enum serializationType { Default, Legacy }
}

namespace devDept.Eyeshot.Translators
{
    using devDept.Serialization;

    /// <summary>Base of the readers: after DoWork they hold what was read, and AddTo puts it into a model.</summary>
    public abstract class ReadFileAsync : WorkUnit
    {
        protected ReadFileAsync(string fileName) { FileName = fileName; }
        public string FileName { get; }
        public BlockKeyedCollection Blocks { get; protected set; } = new BlockKeyedCollection();
        public LayerKeyedCollection Layers { get; protected set; } = new LayerKeyedCollection();
        /// <summary>The top-level entities read (the root block's).</summary>
        public Entity[] Entities => Blocks.Contains(Blocks.RootBlockName) ? Blocks[Blocks.RootBlockName].Entities.ToArray() : new Entity[0];

        /// <summary>Adds the layers, the blocks (a block of the same name is replaced) and the top-level entities to the model.</summary>
        public void AddTo(Workspace model) => AddTo(model, null);
        public void AddTo(Workspace model, object options)
        {
            foreach (var l in Layers) model.Layers.Add(l);
            foreach (var b in Blocks)
            {
                if (b.Name == Blocks.RootBlockName) continue;
                if (model.Blocks.Contains(b.Name)) model.Blocks.Remove(b.Name);
                model.Blocks.Add(b);
            }
            model.Entities.AddRange(Entities);
        }
    }

    /// <summary>Reads a model file written by WriteFile.</summary>
    public class ReadFile : ReadFileAsync
    {
        public ReadFile(string fileName) : base(fileName) { }
        public ReadFile(string fileName, contentType content) : base(fileName) { }
        public ReadFile(string fileName, bool ignored, contentType content) : base(fileName) { }

        public override void DoWork(Workspace owner)
        {
            var r = EyeFormat.Read(FileName);
            Blocks = r.Item1; Layers = r.Item2;
            Result = true;
        }
    }

    /// <summary>Reads an ASCII STL file into one mesh.</summary>
    public class ReadSTL : ReadFileAsync
    {
        public ReadSTL(string fileName) : base(fileName) { }
        public override void DoWork(Workspace owner)
        {
            var v = new List<Point3D>();
            // Only the ASCII layout is parsed here: each "vertex x y z" line adds a point. A
            // binary STL file, which the library reads, is not decoded by this stub.
            foreach (var line in File.ReadLines(FileName))
            {
                var f = line.Trim().Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                if (f.Length == 4 && f[0] == "vertex") v.Add(new Point3D(EyeFormat.D(f[1]), EyeFormat.D(f[2]), EyeFormat.D(f[3])));
            }
            var t = Enumerable.Range(0, v.Count / 3).Select(i => new IndexTriangle(3 * i, 3 * i + 1, 3 * i + 2));
            var m = new Mesh(v, t); m.Weld();
            Blocks = new BlockKeyedCollection();
            Blocks.Add(new Block(Blocks.RootBlockName));
            Blocks[Blocks.RootBlockName].Entities.Add(m);
            Result = true;
        }
    }

    /// <summary>Readers of formats the stand-in does not read.</summary>
    public abstract class ForeignReader : ReadFileAsync
    {
        protected ForeignReader(string fileName) : base(fileName) { }
        /// <summary>
        /// Every reader derived from this class throws here instead of loading its file. The
        /// library's readers of these formats (OBJ, IGES, STEP, IFC, LAS, ASC) read them.
        /// </summary>
        public override void DoWork(Workspace owner) => throw new NotSupportedException("The 3D CAD library stand-in does not read " + Path.GetExtension(FileName) + " files.");
    }
    public class ReadASC : ForeignReader { public ReadASC(string fileName) : base(fileName) { } }
    public class ReadOBJ : ForeignReader { public ReadOBJ(string fileName) : base(fileName) { } }
    public class ReadLAS : ForeignReader { public ReadLAS(string fileName) : base(fileName) { } }
    public class ReadIGES : ForeignReader { public ReadIGES(string fileName, bool ignored) : base(fileName) { } }
    public class ReadSTEP : ForeignReader { public ReadSTEP(string fileName) : base(fileName) { } }
    public class ReadIFC : ForeignReader { public ReadIFC(string fileName, double ignored) : base(fileName) { } }

    public class WriteFileParams
    {
        public WriteFileParams(Document document) : this(document, contentType.GeometryAndTessellation) { }
        public WriteFileParams(Document document, contentType content) : this(document, content, serializationType.Default) { }
        public WriteFileParams(Document document, contentType content, serializationType serialization) { Document = document; Content = content; }
        public Document Document { get; }
        public contentType Content { get; }
    }

    /// <summary>Writes a model's blocks (root block included) and layers to a file.</summary>
    public class WriteFile : WorkUnit
    {
        readonly WriteFileParams data; readonly string fileName;
        public WriteFile(WriteFileParams data, string fileName) { this.data = data; this.fileName = fileName; }
        public WriteFile(WriteFileParams data, string fileName, object serializer) : this(data, fileName) { }
        public override void DoWork(Workspace owner)
        {
            EyeFormat.Write(fileName, data.Document.Blocks, data.Document.Layers);
            Result = true;
        }
    }

    public class WriteParams
    {
        public WriteParams(IEnumerable<Entity> entities, LayerKeyedCollection layers, BlockKeyedCollection blocks, bool selectedOnly)
        { Entities = entities.ToList(); Layers = layers; Blocks = blocks; SelectedOnly = selectedOnly; }
        public List<Entity> Entities { get; }
        public LayerKeyedCollection Layers { get; }
        public BlockKeyedCollection Blocks { get; }
        public bool SelectedOnly { get; }
    }

    /// <summary>Writes the triangles of the entities (block references expanded) as an ASCII STL file.</summary>
    public class WriteSTL : WorkUnit
    {
        readonly WriteParams data; readonly string fileName;
        /// <summary>
        /// The ascii argument is ignored, so this stub always writes ASCII STL. The library writes
        /// binary STL when ascii is false.
        /// </summary>
        public WriteSTL(WriteParams data, string fileName, bool ascii) { this.data = data; this.fileName = fileName; }
        public override void DoWork(Workspace owner)
        {
            var sb = new StringBuilder();
            string name = Path.GetFileNameWithoutExtension(fileName).Replace(' ', '_');
            sb.Append("solid ").Append(name).Append('\n');
            foreach (var e in data.Entities)
            {
                if (data.SelectedOnly && !e.Selected) continue;
                Emit(sb, e, new Transformation(), 0);
            }
            sb.Append("endsolid ").Append(name).Append('\n');
            File.WriteAllText(fileName, sb.ToString(), Encoding.ASCII);
            Result = true;
        }

        void Emit(StringBuilder sb, Entity e, Transformation t, int depth)
        {
            if (e is BlockReference br)
            {
                if (depth > 64 || data.Blocks == null || !data.Blocks.Contains(br.BlockName)) return;
                foreach (var inner in data.Blocks[br.BlockName].Entities) Emit(sb, inner, t * br.Transformation, depth + 1);
                return;
            }
            foreach (var tri in e.LocalTriangles())
            {
                var a = (Point3D)tri.A.Clone(); var b = (Point3D)tri.B.Clone(); var c = (Point3D)tri.C.Clone();
                a.TransformBy(t); b.TransformBy(t); c.TransformBy(t);
                var n = Vector3D.Cross(new Vector3D(a, b), new Vector3D(a, c)); n.Normalize();
                sb.Append("  facet normal ").Append(EyeFormat.S(n.X)).Append(' ').Append(EyeFormat.S(n.Y)).Append(' ').Append(EyeFormat.S(n.Z)).Append('\n');
                sb.Append("    outer loop\n");
                foreach (var p in new[] { a, b, c })
                    sb.Append("      vertex ").Append(EyeFormat.S(p.X)).Append(' ').Append(EyeFormat.S(p.Y)).Append(' ').Append(EyeFormat.S(p.Z)).Append('\n');
                sb.Append("    endloop\n  endfacet\n");
            }
        }
    }

    /// <summary>
    /// The stand-in's model file: UTF-8 XML.
    /// &lt;EyeModel version="1"&gt; holds &lt;Layer name color visible lineWeight/&gt; elements, then
    /// &lt;Block name units&gt; elements (the root block is named "RootBlock"), each holding one element per
    /// entity, named after its type (Mesh, Surface, Brep, BlockReference, Line, Arc, Circle, Curve, Point,
    /// Joint, Bar, ConicalBar, Text, Triangle). Every entity has the attributes layer, color (#AARRGGBB),
    /// colorMethod, lineWeight, lineWeightMethod, visible, selectable and, when set, data (EntityData as
    /// text). Points are listed as "x y z x y z ..." in a &lt;V&gt; child, triangles as "i j k ..." in a
    /// &lt;T&gt; child (with smooth="1" when they are smooth triangles). BlockReference has block and
    /// matrix (16 numbers, row by row); Arc/Circle have plane (origin, X axis, Y axis), radius and
    /// angle; Curve has degree; Joint radius and slices; Bar/ConicalBar radius, endRadius and slices;
    /// Text text, height and billboard; Mesh nature and edgeStyle; Brep holds &lt;Face&gt; elements (each
    /// with V and T, and how it is made from the edges: kind, edges, axis, angle, flip) and &lt;Edge&gt;
    /// elements (each holding one curve element).
    /// </summary>
    internal static class EyeFormat
    {
        internal static string S(double d) => d.ToString("R", CultureInfo.InvariantCulture);
        internal static double D(string s) => double.Parse(s, CultureInfo.InvariantCulture);
        static string Pts(IEnumerable<Point3D> pts) => string.Join(" ", pts.Select(p => S(p.X) + " " + S(p.Y) + " " + S(p.Z)));
        static Point3D[] ParsePts(string s)
        {
            var f = (s ?? "").Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(D).ToArray();
            return Enumerable.Range(0, f.Length / 3).Select(i => new Point3D(f[3 * i], f[3 * i + 1], f[3 * i + 2])).ToArray();
        }
        static string Color(Color c) => "#" + c.ToArgb().ToString("X8");
        static Color ParseColor(string s) => System.Drawing.Color.FromArgb(int.Parse(s.Substring(1), NumberStyles.HexNumber));

        public static void Write(string path, BlockKeyedCollection blocks, LayerKeyedCollection layers)
        {
            var settings = new XmlWriterSettings { Indent = true, Encoding = new UTF8Encoding(false) };
            using (var w = XmlWriter.Create(path, settings))
            {
                w.WriteStartElement("EyeModel");
                w.WriteAttributeString("version", "1");
                foreach (var l in layers)
                {
                    w.WriteStartElement("Layer");
                    w.WriteAttributeString("name", l.Name);
                    w.WriteAttributeString("color", Color(l.Color));
                    w.WriteAttributeString("visible", l.Visible ? "1" : "0");
                    w.WriteAttributeString("lineWeight", S(l.LineWeight));
                    w.WriteEndElement();
                }
                foreach (var b in blocks)
                {
                    w.WriteStartElement("Block");
                    w.WriteAttributeString("name", b.Name);
                    w.WriteAttributeString("units", b.Units.ToString());
                    foreach (var e in b.Entities) WriteEntity(w, e);
                    w.WriteEndElement();
                }
                w.WriteEndElement();
            }
        }

        static void WriteEntity(XmlWriter w, Entity e)
        {
            w.WriteStartElement(e.GetType().Name);
            w.WriteAttributeString("layer", e.LayerName ?? "");
            w.WriteAttributeString("color", Color(e.Color));
            w.WriteAttributeString("colorMethod", e.ColorMethod.ToString());
            w.WriteAttributeString("lineWeight", S(e.LineWeight));
            w.WriteAttributeString("lineWeightMethod", e.LineWeightMethod.ToString());
            w.WriteAttributeString("visible", e.Visible ? "1" : "0");
            w.WriteAttributeString("selectable", e.Selectable ? "1" : "0");
            if (e.EntityData != null) w.WriteAttributeString("data", e.EntityData.ToString());
            switch (e)
            {
                case Brep br:
                    foreach (var f in br.Faces)
                    {
                        w.WriteStartElement("Face");
                        if (f.Kind >= 0)
                        {
                            w.WriteAttributeString("kind", f.Kind.ToString(CultureInfo.InvariantCulture));
                            w.WriteAttributeString("edges", string.Join(" ", f.E));
                            if (f.Axis != null) { w.WriteAttributeString("axis", Pts(f.Axis)); w.WriteAttributeString("angle", S(f.Angle)); }
                            w.WriteAttributeString("flip", f.Flip ? "1" : "0");
                        }
                        WriteMesh(w, f.Tess);
                        w.WriteEndElement();
                    }
                    foreach (var ed in br.Edges) { w.WriteStartElement("Edge"); if (ed.Curve is Entity c) WriteEntity(w, c); w.WriteEndElement(); }
                    break;
                case Mesh m:
                    w.WriteAttributeString("nature", m.Nature.ToString());
                    w.WriteAttributeString("edgeStyle", m.EdgeStyle.ToString());
                    WriteMesh(w, m);
                    break;
                case BlockReference r:
                    w.WriteAttributeString("block", r.BlockName);
                    var mx = r.Transformation.Matrix;
                    w.WriteAttributeString("matrix", string.Join(" ", Enumerable.Range(0, 16).Select(i => S(mx[i / 4, i % 4]))));
                    break;
                case Circle c:
                    w.WriteAttributeString("plane", Pts(new[] { c.Plane.Origin, c.Plane.AxisX, c.Plane.AxisY }));
                    w.WriteAttributeString("radius", S(c.Radius));
                    w.WriteAttributeString("angle", S(c.Angle));
                    break;
                case Curve cu:
                    w.WriteAttributeString("degree", cu.Degree.ToString(CultureInfo.InvariantCulture));
                    break;
                case Joint j:
                    w.WriteAttributeString("radius", S(j.Radius));
                    w.WriteAttributeString("slices", j.Slices.ToString(CultureInfo.InvariantCulture));
                    break;
                case Bar bar:
                    w.WriteAttributeString("radius", S(bar.Radius));
                    w.WriteAttributeString("endRadius", S(bar.TopRadius));
                    w.WriteAttributeString("slices", bar.Slices.ToString(CultureInfo.InvariantCulture));
                    break;
                case Text t:
                    w.WriteAttributeString("text", t.TextString ?? "");
                    w.WriteAttributeString("height", S(t.Height));
                    w.WriteAttributeString("billboard", t.Billboard ? "1" : "0");
                    break;
            }
            if (!(e is Mesh) && !(e is Brep) && !(e is BlockReference) && !(e is Circle))
                w.WriteElementString("V", Pts(e.Vertices));
            w.WriteEndElement();
        }

        static void WriteMesh(XmlWriter w, Mesh m)
        {
            w.WriteElementString("V", Pts(m.Vertices));
            w.WriteStartElement("T");
            if (m.Triangles.Any(t => t is SmoothTriangle)) w.WriteAttributeString("smooth", "1");
            w.WriteString(string.Join(" ", m.Triangles.Where(t => t != null).Select(t => t.V1 + " " + t.V2 + " " + t.V3)));
            w.WriteEndElement();
        }

        public static Tuple<BlockKeyedCollection, LayerKeyedCollection> Read(string path)
        {
            var doc = new XmlDocument();
            doc.Load(path);
            var root = doc.DocumentElement;
            if (root == null || root.Name != "EyeModel") throw new InvalidDataException("Not a model file of the 3D CAD library stand-in: " + path);
            var layers = new LayerKeyedCollection();
            var blocks = new BlockKeyedCollection();
            foreach (XmlElement x in root.ChildNodes.OfType<XmlElement>())
            {
                if (x.Name == "Layer")
                {
                    var l = new Layer(x.GetAttribute("name"), ParseColor(x.GetAttribute("color"))) { Visible = x.GetAttribute("visible") != "0", LineWeight = (float)D(x.GetAttribute("lineWeight")) };
                    if (layers.Contains(l.Name)) { var o = layers[l.Name]; o.Color = l.Color; o.Visible = l.Visible; o.LineWeight = l.LineWeight; }
                    else layers.Add(l);
                }
                else if (x.Name == "Block")
                {
                    Enum.TryParse(x.GetAttribute("units"), out linearUnitsType units);
                    var b = new Block(x.GetAttribute("name"), units);
                    foreach (XmlElement ex in x.ChildNodes.OfType<XmlElement>()) b.Entities.Add(ReadEntity(ex));
                    blocks.Add(b);
                }
            }
            if (!blocks.Contains(blocks.RootBlockName)) blocks.Add(new Block(blocks.RootBlockName));
            return Tuple.Create(blocks, layers);
        }

        static Point3D[] V(XmlElement x) => ParsePts((x["V"])?.InnerText);

        static Mesh ReadMesh(XmlElement x)
        {
            var t = x["T"];
            var idx = (t?.InnerText ?? "").Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(int.Parse).ToArray();
            bool smooth = t != null && t.GetAttribute("smooth") == "1";
            var tris = Enumerable.Range(0, idx.Length / 3).Select(i => smooth ? new SmoothTriangle(idx[3 * i], idx[3 * i + 1], idx[3 * i + 2]) : new IndexTriangle(idx[3 * i], idx[3 * i + 1], idx[3 * i + 2]));
            return new Mesh(V(x), tris);
        }

        static Entity ReadEntity(XmlElement x)
        {
            Entity e;
            var v = V(x);
            double A(string n) => D(x.GetAttribute(n));
            int I(string n) => int.Parse(x.GetAttribute(n), CultureInfo.InvariantCulture);
            switch (x.Name)
            {
                case "Mesh":
                case "Surface":
                    {
                        var src = ReadMesh(x);
                        var m = x.Name == "Surface" ? new Surface() : new Mesh();
                        m.Vertices = src.Vertices; m.Triangles = src.Triangles;
                        if (Enum.TryParse(x.GetAttribute("nature"), out Mesh.natureType nt)) m.Nature = nt;
                        if (Enum.TryParse(x.GetAttribute("edgeStyle"), out Mesh.edgeStyleType es)) m.EdgeStyle = es;
                        e = m; break;
                    }
                case "Brep":
                    e = new Brep
                    {
                        Faces = x.ChildNodes.OfType<XmlElement>().Where(c => c.Name == "Face").Select(c => new Brep.Face
                        {
                            Tess = ReadMesh(c),
                            Kind = c.HasAttribute("kind") ? int.Parse(c.GetAttribute("kind"), CultureInfo.InvariantCulture) : -1,
                            E = c.GetAttribute("edges").Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(int.Parse).ToArray(),
                            Axis = c.HasAttribute("axis") ? ParsePts(c.GetAttribute("axis")) : null,
                            Angle = c.HasAttribute("angle") ? D(c.GetAttribute("angle")) : 0,
                            Flip = c.GetAttribute("flip") == "1"
                        }).ToArray(),
                        Edges = x.ChildNodes.OfType<XmlElement>().Where(c => c.Name == "Edge").Select(c => new Brep.Edge { Curve = c.FirstChild is XmlElement ce ? ReadEntity(ce) as ICurve : null }).ToArray()
                    };
                    break;
                case "BlockReference":
                    {
                        var f = x.GetAttribute("matrix").Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(D).ToArray();
                        var mx = new double[4, 4];
                        for (int i = 0; i < 16; i++) mx[i / 4, i % 4] = f[i];
                        e = new BlockReference(new Transformation(mx), x.GetAttribute("block"));
                        break;
                    }
                case "Arc":
                case "Circle":
                    {
                        var p = ParsePts(x.GetAttribute("plane"));
                        var pl = new Plane(p[0], (Vector3D)p[1].AsVector, p[2].AsVector);
                        var c = x.Name == "Arc" ? new Arc(pl, p[0], A("radius"), 0, A("angle")) : new Circle(pl, p[0], A("radius"));
                        c.Angle = A("angle");
                        e = c; break;
                    }
                case "Curve": e = new Curve(I("degree"), v); break;
                case "Line": e = new Line(v[0], v[1]); break;
                case "Point": e = new Entities.Point(v[0]); break;
                case "Joint": e = new Joint(v[0], A("radius"), I("slices")); break;
                case "ConicalBar": e = new ConicalBar(v[0], v[1], A("radius"), A("endRadius"), I("slices")); break;
                case "Bar": e = new Bar(v[0], v[1], A("radius"), I("slices")); break;
                case "Text": e = new Text(v[0], x.GetAttribute("text"), A("height")) { Billboard = x.GetAttribute("billboard") == "1" }; break;
                case "Triangle": e = new Triangle(v[0], v[1], v[2]); break;
                default: throw new InvalidDataException("Unknown entity element <" + x.Name + ">.");
            }
            e.LayerName = x.GetAttribute("layer");
            e.Color = ParseColor(x.GetAttribute("color"));
            if (Enum.TryParse(x.GetAttribute("colorMethod"), out colorMethodType cm)) e.ColorMethod = cm;
            if (Enum.TryParse(x.GetAttribute("lineWeightMethod"), out colorMethodType lm)) e.LineWeightMethod = lm;
            if (x.HasAttribute("lineWeight")) e.LineWeight = (float)A("lineWeight");
            e.Visible = x.GetAttribute("visible") != "0";
            e.Selectable = x.GetAttribute("selectable") != "0";
            if (x.HasAttribute("data")) e.EntityData = x.GetAttribute("data");
            return e;
        }
    }
}
