// Stand-in for Mono's browser engine (the assembly "mono-webkit", class Mono.WebKit.WebBrowser),
// not the real WebKit binding: Mono's System.Windows.Forms.WebBrowser loads it when
// MONO_BROWSER_ENGINE=webkit. It loads http and file addresses through WebRequest (so http_proxy
// applies), takes DocumentText, parses the HTML with HtmlAgilityPack into Mono's DOM interfaces and
// raises the load events, so ReadyState reaches Complete; a failed load gives an empty page. It runs
// no script and draws nothing. Members that nothing here reaches throw NotSupportedException.
using System;
using System.Collections;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using HtmlAgilityPack;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;
using Exception = System.Exception;

namespace Mono.WebKit
{
    public class WebBrowser : IWebBrowser, INavigation
    {
        Document doc;

        internal static Exception NS() => new NotSupportedException();

        /// <summary>
        /// The handle, width and height are ignored and no view is made, whereas an engine embeds
        /// its view in the window that the handle names. The blank page lets Document be read
        /// before any Go.
        /// </summary>
        public bool Load(IntPtr handle, int width, int height)
        {
            doc = new Document(this, "about:blank", "<html><body></body></html>");
            return true;
        }

        public void Go(string url)
        {
            // As a browser does, an empty address opens a blank page.
            if (string.IsNullOrEmpty(url)) url = "about:blank";
            // A javascript: address is committed but not run, so the page stays as it is.
            if (url.StartsWith("javascript:", StringComparison.OrdinalIgnoreCase))
            {
                LoadStarted?.Invoke(this, new LoadStartedEventArgs(url, ""));
                LoadCommited?.Invoke(this, new LoadCommitedEventArgs(url));
                return;
            }
            string html = "";
            try { html = Fetch(url); } catch (Exception) { }
            Show(url, html);
        }

        internal void Show(string url, string html)
        {
            var started = new LoadStartedEventArgs(url, "");
            LoadStarted?.Invoke(this, started);
            if (started.Cancel) return;
            doc = new Document(this, url, html);
            Finish(url);
        }

        void Finish(string url)
        {
            LoadCommited?.Invoke(this, new LoadCommitedEventArgs(url));
            LoadFinished?.Invoke(this, new LoadFinishedEventArgs(url));
        }

        // The charset comes from the Content-Type header or else from the page's own meta tag.
        static string Fetch(string url)
        {
            using (var res = WebRequest.Create(url).GetResponse())
            using (var stream = res.GetResponseStream())
            {
                var bytes = new MemoryStream();
                stream.CopyTo(bytes);
                var data = bytes.ToArray();
                var head = res.ContentType + " " + Encoding.GetEncoding(28591).GetString(data, 0, Math.Min(data.Length, 4096));
                var m = Regex.Match(head, @"charset\s*=\s*[""']?([\w-]+)", RegexOptions.IgnoreCase);
                var enc = Encoding.UTF8;
                if (m.Success) try { enc = Encoding.GetEncoding(m.Groups[1].Value); } catch (ArgumentException) { }
                return enc.GetString(data);
            }
        }

        public IDocument Document => doc;
        public INavigation Navigation => this;
        public bool Initialized => true;
        public void Render(string html) => Show("about:blank", html);
        /// <summary>
        /// contentType is ignored and the text is always parsed as HTML, whereas an engine renders
        /// by the given type, so text/plain would show as plain text.
        /// </summary>
        public void Render(string html, string uri, string contentType) => Show(uri, html);
        /// <summary>
        /// The bytes are always read as UTF-8, without the charset search that Fetch makes, whereas
        /// an engine detects the encoding of raw page data.
        /// </summary>
        public void Render(byte[] data) => Show("about:blank", Encoding.UTF8.GetString(data));
        // Disposing the WebBrowser shuts the engine down, and as a real engine does, it frees its page:
        // a document obtained before then has nothing left in it.
        public void Shutdown() => doc?.node.RemoveAll();
        public void Activate() { }
        public void Deactivate() { }
        public void Resize(int width, int height) { }
        public void FocusIn(FocusOption focus) { }
        public void FocusOut() { }
        public void ExecuteScript(string script) { }
        public bool Offline { get => false; set => throw NS(); }
        public IWindow Window => throw NS();

        public void Go(string url, LoadFlags flags) => Go(url);
        /// <summary>
        /// Go fetches, parses and raises every load event before it returns, so there is never a
        /// load for Stop to end; an engine loads in the background, and Stop cancels that load.
        /// </summary>
        public void Stop() { }
        public bool Back() => throw NS();
        public bool Forward() => throw NS();
        public void Go(int index) => throw NS();
        public void Go(int index, bool relative) => throw NS();
        public void Home() => throw NS();
        // WinForms reloads when a modal dialog disables the window. Nothing is drawn or run here, so
        // the page stays as it is; its load completes again.
        public void Reload() => Reload(ReloadOption.None);
        public void Reload(ReloadOption option)
        {
            LoadStarted?.Invoke(this, new LoadStartedEventArgs(doc.Url, ""));
            Finish(doc.Url);
        }
        public bool CanGoBack => false;
        public bool CanGoForward => false;
        public int HistoryCount => 0;

        public event AlertEventHandler Alert;
        public event ContextMenuEventHandler ContextMenuShown;
        public event CreateNewWindowEventHandler CreateNewWindow;
        public event EventHandler Focus;
        public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick, MouseDown,
            MouseEnter, MouseLeave, MouseMove, MouseUp;
        public event LoadCommitedEventHandler LoadCommited;
        public event LoadFinishedEventHandler LoadFinished;
        public event LoadStartedEventHandler LoadStarted;
        public event NavigationRequestedEventHandler NavigationRequested;
        public event Mono.WebBrowser.ProgressChangedEventHandler ProgressChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event StatusChangedEventHandler StatusChanged;
    }

    /// <summary>A list of elements, in document order.</summary>
    class ElementList : ArrayList, IElementCollection
    {
        public ElementList(ICollection items) : base(items) { }
        IElement IElementCollection.this[int i] { get => (IElement)this[i]; set => throw WebBrowser.NS(); }
        INode INodeList.this[int i] { get => (INode)this[i]; set => throw WebBrowser.NS(); }
    }

    public class Node : INode
    {
        internal readonly Document owner;
        internal readonly HtmlNode node;
        internal Node(Document owner, HtmlNode node) { this.owner = owner; this.node = node; }

        public virtual INode Parent => null;
        public IDocument Owner => owner;
        public string LocalName => node.Name;
        /// <summary>
        /// Every node here, the Document included, reports NodeType.Element, while in the DOM a
        /// document node has the document type.
        /// </summary>
        public NodeType Type => NodeType.Element;
        public string Value { get => null; set => throw WebBrowser.NS(); }
        public IntPtr AccessibleObject => throw WebBrowser.NS();
        public IAttributeCollection Attributes => throw WebBrowser.NS();
        public INodeList ChildNodes => throw WebBrowser.NS();
        public INode FirstChild => throw WebBrowser.NS();
        public INode LastChild => throw WebBrowser.NS();
        public INode Next => throw WebBrowser.NS();
        public INode Previous => throw WebBrowser.NS();
        public INode AppendChild(INode child) => throw WebBrowser.NS();
        public INode InsertBefore(INode newChild, INode refChild) => throw WebBrowser.NS();
        public INode RemoveChild(INode child) => throw WebBrowser.NS();
        public INode ReplaceChild(INode newChild, INode oldChild) => throw WebBrowser.NS();
        /// <summary>
        /// Handlers are accepted and dropped, and FireEvent does nothing, so no DOM event ever
        /// reaches them; an engine calls them when the event happens.
        /// </summary>
        public void AttachEventHandler(string eventName, Delegate handler) { }
        public void AttachEventHandler(string eventName, EventHandler handler) { }
        public void DetachEventHandler(string eventName, Delegate handler) { }
        public void DetachEventHandler(string eventName, EventHandler handler) { }
        public void FireEvent(string eventName) { }
        public event NodeEventHandler Click, DoubleClick, KeyDown, KeyPress, KeyUp, MouseDown, MouseEnter,
            MouseLeave, MouseMove, MouseOver, MouseUp, OnBlur, OnFocus;
    }

    public class Element : Node, IElement
    {
        static readonly Regex Block = new Regex("^(address|blockquote|center|div|dl|dd|dt|form|h[1-6]|hr|li|ol|p|pre|table|tr|ul|title)$");

        internal Element(Document owner, HtmlNode node) : base(owner, node) { }

        public override INode Parent =>
            node.ParentNode == null || node.ParentNode.NodeType != HtmlNodeType.Element ? null : new Element(owner, node.ParentNode);

        public string TagName => node.Name.ToUpperInvariant();

        // Markup is written back as the browser this program was written for wrote it: tag names
        // in capitals, attribute values in double quotes.
        public string InnerHTML
        {
            get { var html = new StringBuilder(); foreach (var c in node.ChildNodes) AppendHtml(c, html); return html.ToString(); }
            set => throw WebBrowser.NS();
        }

        static void AppendHtml(HtmlNode n, StringBuilder html)
        {
            if (n.NodeType == HtmlNodeType.Text) html.Append(((HtmlTextNode)n).Text);
            else if (n.NodeType == HtmlNodeType.Comment) html.Append(((HtmlCommentNode)n).Comment);
            else if (n.NodeType == HtmlNodeType.Document) foreach (var c in n.ChildNodes) AppendHtml(c, html);
            else
            {
                var tag = n.Name.ToUpperInvariant();
                html.Append('<').Append(tag);
                foreach (var a in n.Attributes) html.Append(' ').Append(a.Name).Append("=\"").Append(a.Value).Append('"');
                html.Append('>');
                if (HtmlNode.IsEmptyElement(n.Name)) return;
                foreach (var c in n.ChildNodes) AppendHtml(c, html);
                html.Append("</").Append(tag).Append('>');
            }
        }

        // Setting the whole page's markup (WebBrowser.DocumentText) loads it as a new page.
        public string OuterHTML
        {
            get { var html = new StringBuilder(); AppendHtml(node, html); return html.ToString(); }
            set { if (node == owner.Root) owner.browser.Show("about:blank", value); else throw WebBrowser.NS(); }
        }

        // As a browser reads it: white space runs become one space, <br> and block elements break
        // lines (CRLF), blank lines go, and an element with no text gives null.
        public string InnerText
        {
            get
            {
                var text = new StringBuilder();
                AppendText(node, text);
                var lines = text.ToString().Split('\n').Select(l => l.Trim(' ')).Where(l => l != "");
                var s = string.Join("\r\n", lines);
                return s == "" ? null : s;
            }
            set => throw WebBrowser.NS();
        }

        public string OuterText { get => InnerText; set => throw WebBrowser.NS(); }

        static void AppendText(HtmlNode n, StringBuilder text)
        {
            foreach (var c in n.ChildNodes)
            {
                if (c.NodeType == HtmlNodeType.Text)
                    text.Append(Regex.Replace(HtmlEntity.DeEntitize(c.InnerText), "[ \t\r\n\f]+", " "));
                else if (c.NodeType != HtmlNodeType.Element || c.Name == "script" || c.Name == "style") continue;
                else if (c.Name == "br") text.Append('\n');
                else
                {
                    bool block = Block.IsMatch(c.Name);
                    if (block) text.Append('\n');
                    AppendText(c, text);
                    if (block) text.Append('\n');
                }
            }
        }

        // Attribute names match in any case; a missing attribute gives "". As in the browser this
        // program was written for, an href is given back resolved against the page's address.
        public string GetAttribute(string name)
        {
            var attr = node.Attributes[name.ToLowerInvariant()];
            if (attr == null) return "";
            var value = HtmlEntity.DeEntitize(attr.Value);
            if (name.Equals("href", StringComparison.OrdinalIgnoreCase) && Uri.TryCreate(owner.Url, UriKind.Absolute, out var page)
                && page.Scheme != "about" && Uri.TryCreate(page, value, out var full))
                return full.ToString();
            return value;
        }

        public bool HasAttribute(string name) => node.Attributes[name.ToLowerInvariant()] != null;
        public IElementCollection All => new ElementList(node.Descendants().Where(d => d.NodeType == HtmlNodeType.Element).Select(d => new Element(owner, d)).ToList());
        public IElementCollection Children => new ElementList(node.ChildNodes.Where(d => d.NodeType == HtmlNodeType.Element).Select(d => new Element(owner, d)).ToList());
        public IElementCollection GetElementsByTagName(string id) => throw WebBrowser.NS();
        public IElement AppendChild(IElement child) => throw WebBrowser.NS();
        public void SetAttribute(string name, string value) => throw WebBrowser.NS();
        public void Blur() { }
        public void Focus() { }
        public void ScrollIntoView(bool alignWithTop) { }
        /// <summary>
        /// All layout sizes and offsets are zero and the scroll setters are ignored, whereas an
        /// engine gives the laid-out values.
        /// </summary>
        public int ClientHeight => 0;
        public int ClientWidth => 0;
        public int OffsetHeight => 0;
        public int OffsetLeft => 0;
        public int OffsetTop => 0;
        public int OffsetWidth => 0;
        public int ScrollHeight => 0;
        public int ScrollWidth => 0;
        public int ScrollLeft { get => 0; set { } }
        public int ScrollTop { get => 0; set { } }
        public IElement OffsetParent => null;
        public Stream ContentStream => throw WebBrowser.NS();
        public bool Disabled { get => false; set => throw WebBrowser.NS(); }
        public string Style { get => throw WebBrowser.NS(); set => throw WebBrowser.NS(); }
        public int TabIndex { get => 0; set => throw WebBrowser.NS(); }
    }

    public class Document : Node, IDocument
    {
        internal readonly WebBrowser browser;
        internal readonly HtmlNode Root;

        internal Document(WebBrowser browser, string url, string html) : base(null, Parse(html))
        {
            this.browser = browser;
            Url = url;
            Root = node.Element("html") ?? node;
        }

        static HtmlNode Parse(string html)
        {
            var doc = new HtmlDocument();
            doc.LoadHtml(html);
            return doc.DocumentNode;
        }

        IElement Find(string tag)
        {
            var n = node.Descendants(tag).FirstOrDefault();
            return n == null ? null : new Element(this, n);
        }

        public string Url { get; }
        public IElement DocumentElement => new Element(this, Root);
        public IElement Body => Find("body");
        public string Title { get => Find("title")?.InnerText ?? ""; set => throw WebBrowser.NS(); }
        public IElementCollection Links => new ElementList(node.Descendants()
            .Where(n => (n.Name == "a" || n.Name == "area") && n.Attributes["href"] != null)
            .Select(n => new Element(this, n)).ToList());
        public IElementCollection Anchors => throw WebBrowser.NS();
        public IElementCollection Applets => throw WebBrowser.NS();
        public IElementCollection Forms => throw WebBrowser.NS();
        public IElementCollection Images => throw WebBrowser.NS();
        public IElementCollection GetElementsByTagName(string id) => throw WebBrowser.NS();
        public IElement GetElementById(string id) => throw WebBrowser.NS();
        public IElement GetElement(int x, int y) => throw WebBrowser.NS();
        public IElement CreateElement(string tagName) => throw WebBrowser.NS();
        public IAttribute CreateAttribute(string name) => throw WebBrowser.NS();
        public string InvokeScript(string script) => null;
        public void Write(string text) => throw WebBrowser.NS();
        public IElement Active => null;
        public string ActiveLinkColor { get => ""; set => throw WebBrowser.NS(); }
        public string BackColor { get => ""; set => throw WebBrowser.NS(); }
        public string Background { get => ""; set => throw WebBrowser.NS(); }
        public string ForeColor { get => ""; set => throw WebBrowser.NS(); }
        public string LinkColor { get => ""; set => throw WebBrowser.NS(); }
        public string VisitedLinkColor { get => ""; set => throw WebBrowser.NS(); }
        /// <summary>
        /// This is always UTF-8, even when Fetch decoded the page with another charset; a browser
        /// reports the encoding it actually used.
        /// </summary>
        public string Charset { get => "UTF-8"; set => throw WebBrowser.NS(); }
        /// <summary>
        /// This is always empty, whereas a browser gives the cookies set for the page.
        /// </summary>
        public string Cookie { get => ""; set => throw WebBrowser.NS(); }
        public IDocumentType DocType => null;
        public string Domain => throw WebBrowser.NS();
        public IDOMImplementation Implementation => throw WebBrowser.NS();
        public IStylesheetList Stylesheets => throw WebBrowser.NS();
        public IWindow Window => throw WebBrowser.NS();
        public event EventHandler LoadStopped;
    }
}
