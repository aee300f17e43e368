// Stand-in part of Microsoft.Reporting.WinForms (Report Viewer): the plain rendering extensions.
// PDF is a minimal PDF listing the report's text lines; Excel is CSV of the rows; Word is RTF of the
// text lines; IMAGE is one picture (PNG unless the device info asks for BMP, GIF, JPEG or TIFF) per page.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Text;
using System.Xml;

namespace Microsoft.Reporting.WinForms
{
    internal static class ReportRenderer
    {
        public static void Render(string format, string deviceInfo, ReportContent content, ReportPageSettings page, CreateStreamCallback createStream)
        {
            switch ((format ?? "").ToUpperInvariant())
            {
                case "PDF":
                    // PDF output here lists only the report's text lines in Courier on plain
                    // pages, whereas Report Viewer's PDF renderer reproduces the report's full
                    // layout.
                    Write(createStream(content.Name, "pdf", null, "application/pdf", false), stream => WritePdf(stream, content.ToLines(), page));
                    break;
                case "EXCEL":
                    // EXCEL gives a UTF-8 CSV file with a byte order mark in this stub, with the
                    // title and a blank line around each section when there are several, unlike
                    // Report Viewer, whose Excel renderer writes an Excel workbook.
                    Write(createStream(content.Name, "csv", Encoding.UTF8, "text/csv", false), stream => WriteCsv(stream, content));
                    break;
                case "WORD":
                    // WORD gives RTF of the text lines in Courier New in this stub, unlike Report
                    // Viewer, whose Word renderer writes a Word document with the report's layout.
                    Write(createStream(content.Name, "rtf", Encoding.ASCII, "application/rtf", false), stream => WriteRtf(stream, content.ToLines(), page));
                    break;
                case "IMAGE":
                    WriteImages(content, page, ReadOutputFormat(deviceInfo), createStream);
                    break;
                default:
                    throw new ArgumentException("The rendering extension '" + format + "' is not supported.", "format");
            }
        }

        private static void Write(Stream stream, Action<Stream> write)
        {
            write(stream);
            stream.Flush();
        }

        private static List<List<string>> Paginate(List<string> lines, int linesPerPage)
        {
            var pages = new List<List<string>>();
            for (int i = 0; i < lines.Count || pages.Count == 0; i += linesPerPage)
                pages.Add(lines.GetRange(i, Math.Min(linesPerPage, Math.Max(0, lines.Count - i))));
            return pages;
        }

        private static void WritePdf(Stream output, List<string> lines, ReportPageSettings page)
        {
            const float fontSize = 8f, leading = 10f;
            float width = page.PaperSize.Width * 0.72f, height = page.PaperSize.Height * 0.72f;
            float left = Math.Max(page.Margins.Left * 0.72f, 36f);
            float top = Math.Max(page.Margins.Top * 0.72f, 36f);
            float bottom = Math.Max(page.Margins.Bottom * 0.72f, 36f);
            List<List<string>> pages = Paginate(lines, Math.Max(1, (int)((height - top - bottom) / leading)));

            var pdf = new MemoryStream();
            var offsets = new List<long>();
            Action<string> write = text =>
            {
                byte[] bytes = Latin1(text);
                pdf.Write(bytes, 0, bytes.Length);
            };
            Action<string> writeObject = body =>
            {
                offsets.Add(pdf.Position);
                write(offsets.Count + " 0 obj\n" + body + "\nendobj\n");
            };

            write("%PDF-1.4\n");
            var kids = new StringBuilder();
            for (int i = 0; i < pages.Count; i++)
                kids.Append(4 + 2 * i).Append(" 0 R ");
            writeObject("<< /Type /Catalog /Pages 2 0 R >>");
            writeObject("<< /Type /Pages /Kids [" + kids + "] /Count " + pages.Count + " >>");
            writeObject("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>");
            foreach (List<string> pageLines in pages)
            {
                var text = new StringBuilder();
                text.AppendFormat(CultureInfo.InvariantCulture, "BT\n/F1 {0} Tf\n{1} TL\n{2} {3} Td\n", fontSize, leading, left, height - top - fontSize);
                foreach (string line in pageLines)
                    text.Append('(').Append(line.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*\n");
                text.Append("ET");
                string stream = text.ToString();
                writeObject(string.Format(CultureInfo.InvariantCulture,
                    "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0} {1}] /Resources << /Font << /F1 3 0 R >> >> /Contents {2} 0 R >>",
                    width, height, offsets.Count + 2));
                writeObject("<< /Length " + Latin1(stream).Length + " >>\nstream\n" + stream + "\nendstream");
            }

            long xref = pdf.Position;
            var table = new StringBuilder();
            table.Append("xref\n0 ").Append(offsets.Count + 1).Append("\n0000000000 65535 f \n");
            foreach (long offset in offsets)
                table.Append(offset.ToString("D10", CultureInfo.InvariantCulture)).Append(" 00000 n \n");
            table.Append("trailer\n<< /Size ").Append(offsets.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            write(table.ToString());
            pdf.WriteTo(output);
        }

        private static byte[] Latin1(string text)
        {
            var bytes = new byte[text.Length];
            for (int i = 0; i < text.Length; i++)
                bytes[i] = text[i] < 256 ? (byte)text[i] : (byte)'?';
            return bytes;
        }

        private static void WriteCsv(Stream output, ReportContent content)
        {
            var writer = new StreamWriter(output, new UTF8Encoding(true));
            foreach (ReportSection section in content.Sections)
            {
                if (content.Sections.Count > 1)
                    writer.WriteLine(Quote(section.Title));
                writer.WriteLine(string.Join(",", Array.ConvertAll(section.Columns, Quote)));
                foreach (object[] row in section.Rows)
                    writer.WriteLine(string.Join(",", Array.ConvertAll(row, value => Quote(ReportSection.Format(value)))));
                if (content.Sections.Count > 1)
                    writer.WriteLine();
            }
            writer.Flush();
        }

        private static string Quote(string value)
        {
            if (value.IndexOfAny(new[] { ',', '"', '\r', '\n' }) < 0)
                return value;
            return "\"" + value.Replace("\"", "\"\"") + "\"";
        }

        private static void WriteRtf(Stream output, List<string> lines, ReportPageSettings page)
        {
            var rtf = new StringBuilder();
            rtf.Append(@"{\rtf1\ansi\deff0{\fonttbl{\f0\fmodern Courier New;}}");
            rtf.AppendFormat(CultureInfo.InvariantCulture, @"\paperw{0}\paperh{1}\margl{2}\margr{3}\margt{4}\margb{5}\f0\fs16",
                page.PaperSize.Width * 144 / 10, page.PaperSize.Height * 144 / 10,
                page.Margins.Left * 144 / 10, page.Margins.Right * 144 / 10, page.Margins.Top * 144 / 10, page.Margins.Bottom * 144 / 10);
            rtf.Append('\n');
            foreach (string line in lines)
            {
                foreach (char c in line)
                {
                    if (c == '\\' || c == '{' || c == '}')
                        rtf.Append('\\').Append(c);
                    else if (c > 127)
                        rtf.Append(@"\u").Append((short)c).Append('?');
                    else
                        rtf.Append(c);
                }
                rtf.Append("\\par\n");
            }
            rtf.Append('}');
            byte[] bytes = Encoding.ASCII.GetBytes(rtf.ToString());
            output.Write(bytes, 0, bytes.Length);
        }

        private static ImageFormat ReadOutputFormat(string deviceInfo)
        {
            if (string.IsNullOrEmpty(deviceInfo))
                return ImageFormat.Png;
            var doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.LoadXml(deviceInfo);
            XmlNode node = doc.SelectSingleNode("//OutputFormat");
            switch (node == null ? "" : node.InnerText.Trim().ToUpperInvariant())
            {
                case "BMP": return ImageFormat.Bmp;
                case "GIF": return ImageFormat.Gif;
                case "JPEG": return ImageFormat.Jpeg;
                case "TIFF": return ImageFormat.Tiff;
                // Any other OutputFormat, EMF included, falls to PNG here, while Report Viewer's
                // image renderer accepts EMF.
                default: return ImageFormat.Png;
            }
        }

        private static void WriteImages(ReportContent content, ReportPageSettings page, ImageFormat format, CreateStreamCallback createStream)
        {
            const int dpi = 96;
            string extension = format.Equals(ImageFormat.Jpeg) ? "jpeg" : format.ToString().ToLowerInvariant();
            int width = page.PaperSize.Width * dpi / 100, height = page.PaperSize.Height * dpi / 100;
            int left = Math.Max(page.Margins.Left * dpi / 100, dpi / 2);
            int top = Math.Max(page.Margins.Top * dpi / 100, dpi / 2);
            int bottom = Math.Max(page.Margins.Bottom * dpi / 100, dpi / 2);
            using (var font = new Font(FontFamily.GenericMonospace, 8f))
            {
                float lineHeight = font.GetHeight(dpi);
                List<List<string>> pages = Paginate(content.ToLines(), Math.Max(1, (int)((height - top - bottom) / lineHeight)));
                for (int i = 0; i < pages.Count; i++)
                {
                    using (var bitmap = new Bitmap(width, height))
                    {
                        bitmap.SetResolution(dpi, dpi);
                        using (Graphics graphics = Graphics.FromImage(bitmap))
                        {
                            graphics.Clear(Color.White);
                            for (int j = 0; j < pages[i].Count; j++)
                                graphics.DrawString(pages[i][j], font, Brushes.Black, left, top + j * lineHeight);
                        }
                        string name = i == 0 ? content.Name : content.Name + "_" + i;
                        Stream stream = createStream(name, extension, null, "image/" + extension, false);
                        bitmap.Save(stream, format);
                        stream.Flush();
                    }
                }
            }
        }
    }
}
