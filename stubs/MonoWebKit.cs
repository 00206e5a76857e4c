// Stand-in for the browser engine (a renderer, not rebuilt here). Mono's WinForms WebBrowser has no
// engine on this machine; with MONO_BROWSER_ENGINE=webkit it loads class Mono.WebKit.WebBrowser from
// assembly mono-webkit, which this file builds. Navigation downloads the page with WebClient (so
// http_proxy applies), keeps its text as the document and raises LoadFinished, which the control
// turns into DocumentCompleted; a failed download leaves an error text as the page. It draws nothing.
// Build: mcs -target:library -out:stubs/bin/mono-webkit.dll -r:Mono.WebBrowser.dll stubs/MonoWebKit.cs
using System;
using System.Net;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit
{
    public class WebBrowser : IWebBrowser
    {
        string url;
        string page;

        public bool Initialized { get { return true; } }
        public IWindow Window { get { return null; } }
        public IDocument Document { get { return page == null ? null : Dom.Of<IDocument>(this); } }
        public INavigation Navigation { get { return Dom.Of<INavigation>(this); } }
        public bool Offline { get; set; }

        public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick, MouseDown, MouseEnter, MouseLeave, MouseMove, MouseUp;
        public event EventHandler Focus;
        public event CreateNewWindowEventHandler CreateNewWindow;
        public event AlertEventHandler Alert;
        public event LoadStartedEventHandler LoadStarted;
        public event LoadCommitedEventHandler LoadCommited;
        public event ProgressChangedEventHandler ProgressChanged;
        public event LoadFinishedEventHandler LoadFinished;
        public event StatusChangedEventHandler StatusChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event ContextMenuEventHandler ContextMenuShown;
        public event NavigationRequestedEventHandler NavigationRequested;

        public bool Load(IntPtr handle, int width, int height) { return true; }
        public void Shutdown() { }
        public void FocusIn(FocusOption focus) { }
        public void FocusOut() { }
        public void Activate() { }
        public void Deactivate() { }
        public void Resize(int width, int height) { }
        public void Render(byte[] data) { }
        public void Render(string html) { }
        public void Render(string html, string uri, string contentType) { }
        public void ExecuteScript(string script) { }

        // The completion comes back on the thread that navigated, as a real engine's events do.
        void Go(string address)
        {
            url = address;
            WebClient client = new WebClient();
            client.Encoding = System.Text.Encoding.UTF8;
            client.DownloadStringCompleted += (sender, e) =>
            {
                page = e.Error == null ? e.Result : "<html><body>" + e.Error.Message + "</body></html>";
                if (LoadFinished != null) LoadFinished(this, new LoadFinishedEventArgs(address));
            };
            client.DownloadStringAsync(new Uri(address));
        }

        // Answers the large DOM interfaces (INavigation, IDocument, IElement) for the few members
        // that the WinForms control calls; every other member answers null.
        class Dom : RealProxy
        {
            readonly WebBrowser browser;

            Dom(Type type, WebBrowser browser) : base(type) { this.browser = browser; }

            public static T Of<T>(WebBrowser browser) { return (T)new Dom(typeof(T), browser).GetTransparentProxy(); }

            public override IMessage Invoke(IMessage message)
            {
                IMethodCallMessage call = (IMethodCallMessage)message;
                object result = null;
                switch (call.MethodName)
                {
                    case "Go": if (call.ArgCount == 1 && call.Args[0] is string) browser.Go((string)call.Args[0]); break;
                    case "get_DocumentElement": result = Of<IElement>(browser); break;
                    case "get_OuterHTML": result = browser.page; break;
                    case "get_Url": result = browser.url; break;
                }
                return new ReturnMessage(result, null, 0, call.LogicalCallContext, call);
            }
        }
    }
}
