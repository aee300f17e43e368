// Stand-in for Infragistics FormattedLinkLabel (link label over formatted text): written from this project's callers.
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;

namespace Infragistics.Win.FormattedLinkLabel
{
    /// <summary>
    /// Imitates the formatted link label and editor over a plain LinkLabel and text editor: Value
    /// becomes plain text plus (start, length, href) link ranges, and with over 15 links the text
    /// is split among child LinkLabels side by side.
    /// </summary>
    public enum TreatValueAs { Auto, FormattedText, Text, URL }

    public class TextSectionUIElement : UIElement { public TextSectionUIElement(UIElement parent) : base(parent) { } }

    public class LinkClickedEventArgs : EventArgs
    {
        public LinkClickedEventArgs(string linkRef, string linkText) { LinkRef = linkRef; LinkText = linkText; }
        public string LinkRef { get; }
        public string LinkText { get; }
        public bool OpenLink { get; set; }
    }
    public delegate void LinkClickedEventHandler(object sender, LinkClickedEventArgs e);

    /// <summary>Shows formatted text (a little HTML: a, br, b, span...) with its &lt;a href&gt; parts as links.</summary>
    public class UltraFormattedLinkLabel : LinkLabel
    {
        object value;
        public UltraFormattedLinkLabel() { base.LinkClicked += (s, e) => LinkClicked?.Invoke(this, new LinkClickedEventArgs(e.Link.LinkData as string, Text.Substring(e.Link.Start, e.Link.Length))); }
        public new event LinkClickedEventHandler LinkClicked;
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance LinkAppearance { get; set; } = new Appearance();
        public Appearance VisitedLinkAppearance { get; set; } = new Appearance();
        public TreatValueAs TreatValueAs { get; set; }

        public object Value
        {
            get => value;
            set
            {
                this.value = value;
                var links = new List<Tuple<int, int, string>>();
                // Value is always read as formatted text, tags other than a and br are dropped
                // unstyled, and the link appearances are never applied; the Infragistics controls
                // follow TreatValueAs and render that formatting.
                string text = Parse(Convert.ToString(value) ?? "", links);
                while (Controls.Count > 0) Controls[0].Dispose();
                if (links.Count > MaxLinks) { Links.Clear(); Text = ""; ShowInParts(text, links); return; }
                Text = text;
                Links.Clear();
                foreach (var l in links) Links.Add(l.Item1, l.Item2, l.Item3);
            }
        }

        // Mono's LinkLabel measures its pieces (links and the text between) as GDI+ character ranges,
        // at most 32 (about 15 links; more throw): longer link lists show as child labels side by side.
        const int MaxLinks = 15;
        void ShowInParts(string text, List<Tuple<int, int, string>> links)
        {
            for (int i = 0, start = 0, x = 0; i < links.Count; i += MaxLinks)
            {
                int end = i + MaxLinks < links.Count ? links[i + MaxLinks].Item1 : text.Length;
                var part = new LinkLabel { AutoSize = true, Text = text.Substring(start, end - start), Location = new System.Drawing.Point(x, 0) };
                part.Links.Clear();
                for (int j = i; j < Math.Min(i + MaxLinks, links.Count); j++) part.Links.Add(links[j].Item1 - start, links[j].Item2, links[j].Item3);
                part.LinkClicked += (s, e) => LinkClicked?.Invoke(this, new LinkClickedEventArgs(e.Link.LinkData as string, part.Text.Substring(e.Link.Start, e.Link.Length)));
                Controls.Add(part);
                x += part.PreferredWidth;
                start = end;
            }
        }

        /// <summary>The plain text of formatted text; each &lt;a href&gt; adds (start, length, href) to links.</summary>
        internal static string Parse(string formatted, List<Tuple<int, int, string>> links)
        {
            var sb = new System.Text.StringBuilder();
            int pos = 0;
            foreach (Match m in Regex.Matches(formatted, @"<a\s[^>]*href\s*=\s*[""']?([^""'>]*)[""']?[^>]*>(.*?)</a>|<br\s*/?>|<[^>]+>", RegexOptions.IgnoreCase | RegexOptions.Singleline))
            {
                sb.Append(Decode(formatted.Substring(pos, m.Index - pos)));
                if (m.Value.StartsWith("<br", StringComparison.OrdinalIgnoreCase)) sb.Append(Environment.NewLine);
                else if (m.Groups[1].Success)
                {
                    string text = Decode(Regex.Replace(m.Groups[2].Value, "<[^>]+>", ""));
                    links.Add(Tuple.Create(sb.Length, text.Length, System.Net.WebUtility.HtmlDecode(m.Groups[1].Value)));
                    sb.Append(text);
                }
                pos = m.Index + m.Length;
            }
            sb.Append(Decode(formatted.Substring(pos)));
            return sb.ToString();
        }
        static string Decode(string s) { return System.Net.WebUtility.HtmlDecode(s.Replace("&edsp;", " ")); }
    }

    /// <summary>An editor showing formatted text (read as plain text).</summary>
    public class UltraFormattedTextEditor : UltraTextEditor
    {
        public UltraFormattedTextEditor() { ReadOnly = true; }
        public TreatValueAs TreatValueAs { get; set; }
        public new object Value { get => base.Value; set => base.Value = UltraFormattedLinkLabel.Parse(Convert.ToString(value) ?? "", new List<Tuple<int, int, string>>()); }
    }
}
