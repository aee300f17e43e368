/*
 * Serializes layouts to XML and reads them back. The writer opens the document and the root
 * element when it is constructed and writes one Layout element per WriteLayout call. Each holds
 * the name, description and type, a base64 PNG image, the dock layout text, and elements for
 * controls, grids with their columns, tabs and splitters. Close or Dispose ends the root and the
 * document, so the output is incomplete until then. Null values are left out as attributes, and
 * the reader's nullable casts turn missing attributes back into null, so uncaptured parts stay
 * uncaptured after a round trip.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// Writes layouts as XML: one Layouts element holding a Layout element per layout. Enum values
    /// are written as numbers, which stay valid when members are added at the end.
    /// </summary>
    public class ElvetixLayoutXmlWriter : IDisposable
    {
        private readonly XmlWriter _writer;

        /// <summary>
        /// CloseOutput is false, so the caller's TextWriter stays open after Close.
        /// </summary>
        public ElvetixLayoutXmlWriter(TextWriter writer)
            : this(XmlWriter.Create(writer, new XmlWriterSettings { Indent = true, CloseOutput = false }))
        {
        }

        /// <summary>
        /// Here the XmlWriter owns the file and closes it on Close.
        /// </summary>
        public ElvetixLayoutXmlWriter(string fileName)
            : this(XmlWriter.Create(fileName, new XmlWriterSettings { Indent = true }))
        {
        }

        private ElvetixLayoutXmlWriter(XmlWriter writer)
        {
            _writer = writer;
            _writer.WriteStartDocument();
            _writer.WriteStartElement("Layouts");
        }

        public void WriteLayout(ElvetixLayout layout)
        {
            WriteLayout(layout, layout.Type, null);
        }

        /// <summary>
        /// Writes the layout as one of the given type; with capture settings, only the parts they
        /// select.
        /// </summary>
        public void WriteLayout(ElvetixLayout layout, LayoutType type, LayoutCaptureSettings settings)
        {
            // The type comes from the argument rather than from the layout, so a layout can be
            // written as another screen's type. A null name or description is written as an empty
            // string and reads back as an empty string, not null.
            var element = new XElement("Layout",
                new XAttribute("Name", layout.Name ?? string.Empty),
                new XAttribute("Description", layout.Description ?? string.Empty),
                new XAttribute("Type", (int)type));

            // The image is written whatever the settings.
            if (layout.LayoutImage != null)
            {
                using (var stream = new MemoryStream())
                {
                    layout.LayoutImage.Save(stream, ImageFormat.Png);
                    element.Add(new XElement("Image", Convert.ToBase64String(stream.ToArray())));
                }
            }
            if (!string.IsNullOrEmpty(layout.DockLayout) && (settings == null || settings.DockLayout))
            {
                element.Add(new XElement("DockLayout", layout.DockLayout));
            }
            if (settings == null || settings.ControlLayout)
            {
                foreach (KeyValuePair<ElvetixControlID, ElvetixControlLayoutProperties> pair in layout.Controls)
                {
                    ElvetixControlLayoutProperties p = pair.Value;
                    element.Add(new XElement("Control",
                        new XAttribute("ID", (int)pair.Key.ID), new XAttribute("Index", pair.Key.Index),
                        new XAttribute("Parent", (int)p.ParentID), new XAttribute("X", p.Location.X), new XAttribute("Y", p.Location.Y),
                        new XAttribute("Width", p.Size.Width), new XAttribute("Height", p.Size.Height), new XAttribute("Anchor", (int)p.Anchor),
                        new XAttribute("Visible", p.Visible), new XAttribute("TabIndex", p.TabIndex), new XAttribute("TabStop", p.TabStop),
                        new XAttribute("ZOrder", p.ZOrder)));
                }
            }
            foreach (KeyValuePair<GridID, ElvetixGridProperties> pair in layout.Grids)
            {
                // With settings, a grid is written only if its ID has an entry in GridSettings,
                // whatever flags that entry holds. Without settings, every grid is written.
                if (settings != null && !settings.GridSettings.ContainsKey(pair.Key)) continue;
                // The operator is written as its number, and Optional leaves the attribute out
                // when it is null.
                var grid = new XElement("Grid", new XAttribute("ID", (int)pair.Key), Optional("FilterOperator", (int?)pair.Value.FilterOperator));
                foreach (ElvetixGridColumnProperties c in pair.Value.Columns)
                {
                    grid.Add(new XElement("Column", new XAttribute("Band", c.Band), new XAttribute("Key", c.Key),
                        Optional("Width", c.Width), Optional("Hidden", c.Hidden), Optional("Position", c.VisiblePosition),
                        Optional("SortIndex", c.SortIndex), Optional("SortDescending", c.SortDescending)));
                }
                element.Add(grid);
            }
            foreach (KeyValuePair<TabControlID, TabControlProperties> pair in layout.TabControls)
            {
                if (settings != null && !settings.TabSettings.ContainsKey(pair.Key)) continue;
                element.Add(new XElement("Tab", new XAttribute("ID", (int)pair.Key), Optional("SelectedTab", pair.Value.SelectedTab)));
            }
            foreach (KeyValuePair<SplitterControlID, SplitterControlProperties> pair in layout.Splitters)
            {
                if (settings != null && !settings.SplitterSettings.ContainsKey(pair.Key)) continue;
                SplitterControlProperties p = pair.Value;
                element.Add(new XElement("Splitter", new XAttribute("ID", (int)pair.Key), Optional("Portion", p.SplitterPositionPortion),
                    Optional("Absolute", p.SplitterPositionAbsolute), Optional("Collapsed", p.Collapsed)));
            }
            element.WriteTo(_writer);
        }

        /// <summary>
        /// XElement ignores null content, so a null value adds no attribute.
        /// </summary>
        private static XAttribute Optional(string name, object value)
        {
            return value == null ? null : new XAttribute(name, value);
        }

        /// <summary>
        /// Ends the document and writes it out.
        /// </summary>
        public void Close()
        {
            // Ends the Layouts element opened in the constructor.
            _writer.WriteEndElement();
            _writer.WriteEndDocument();
            _writer.Close();
        }

        public void Dispose()
        {
            Close();
        }
    }

    /// <summary>
    /// Reads what ElvetixLayoutXmlWriter writes.
    /// </summary>
    public class ElvetixLayoutXmlReader
    {
        public ElvetixLayout[] ReadLayouts(string xml)
        {
            var layouts = new List<ElvetixLayout>();
            // Null or empty input gives an empty array without parsing.
            if (string.IsNullOrEmpty(xml))
            {
                return layouts.ToArray();
            }

            // XDocument.Parse throws on malformed XML. Only Layout elements directly under the
            // root are read.
            foreach (XElement element in XDocument.Parse(xml).Root.Elements("Layout"))
            {
                var layout = new ElvetixLayout();
                layout.Name = (string)element.Attribute("Name");
                layout.Description = (string)element.Attribute("Description");
                // The explicit casts to int and bool throw when a required attribute is missing.
                // The number is not checked against the enum's members.
                layout.Type = (LayoutType)(int)element.Attribute("Type");
                // A missing DockLayout element gives null, which ApplyLayout skips.
                layout.DockLayout = (string)element.Element("DockLayout");
                string image = (string)element.Element("Image");
                if (!string.IsNullOrEmpty(image))
                {
                    using (var stream = new MemoryStream(Convert.FromBase64String(image)))
                    {
                        // Image.FromStream needs its stream for the image's lifetime, so the image
                        // is copied into a new Bitmap before the stream is disposed.
                        layout.LayoutImage = new Bitmap(Image.FromStream(stream));
                    }
                }
                foreach (XElement c in element.Elements("Control"))
                {
                    var p = new ElvetixControlLayoutProperties();
                    p.ParentID = (ElvetixControlContainerID)(int)c.Attribute("Parent");
                    p.Location = new Point((int)c.Attribute("X"), (int)c.Attribute("Y"));
                    p.Size = new Size((int)c.Attribute("Width"), (int)c.Attribute("Height"));
                    p.Anchor = (AnchorStyles)(int)c.Attribute("Anchor");
                    p.Visible = (bool)c.Attribute("Visible");
                    p.TabIndex = (int)c.Attribute("TabIndex");
                    p.TabStop = (bool)c.Attribute("TabStop");
                    p.ZOrder = (int)c.Attribute("ZOrder");
                    // When the same ID and Index pair appears twice, the later element wins.
                    layout.Controls[new ElvetixControlID((ElvetixControlIDs)(int)c.Attribute("ID"), (int)c.Attribute("Index"))] = p;
                }
                foreach (XElement g in element.Elements("Grid"))
                {
                    var p = new ElvetixGridProperties();
                    // A missing attribute casts to null, which means not captured.
                    p.FilterOperator = (FilterComparisonOperator?)(int?)g.Attribute("FilterOperator");
                    foreach (XElement c in g.Elements("Column"))
                    {
                        var column = new ElvetixGridColumnProperties((int)c.Attribute("Band"), (string)c.Attribute("Key"));
                        column.Width = (int?)c.Attribute("Width");
                        column.Hidden = (bool?)c.Attribute("Hidden");
                        column.VisiblePosition = (int?)c.Attribute("Position");
                        column.SortIndex = (int?)c.Attribute("SortIndex");
                        column.SortDescending = (bool?)c.Attribute("SortDescending");
                        p.Columns.Add(column);
                    }
                    // When the same grid ID appears twice, the later element wins.
                    layout.Grids[(GridID)(int)g.Attribute("ID")] = p;
                }
                foreach (XElement t in element.Elements("Tab"))
                {
                    layout.TabControls[(TabControlID)(int)t.Attribute("ID")] = new TabControlProperties { SelectedTab = (string)t.Attribute("SelectedTab") };
                }
                foreach (XElement s in element.Elements("Splitter"))
                {
                    // The nullable casts read XML number formats, independent of culture, matching
                    // how XAttribute wrote them.
                    layout.Splitters[(SplitterControlID)(int)s.Attribute("ID")] = new SplitterControlProperties
                    {
                        SplitterPositionPortion = (double?)s.Attribute("Portion"),
                        SplitterPositionAbsolute = (int?)s.Attribute("Absolute"),
                        Collapsed = (bool?)s.Attribute("Collapsed")
                    };
                }
                layouts.Add(layout);
            }
            return layouts.ToArray();
        }
    }
}
