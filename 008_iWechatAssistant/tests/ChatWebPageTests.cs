using System;
using System.IO;
using iWechatAssistant;
using quameVik.CoreCefSharp;
using Xunit;

public class ChatWebPageTests
{
    // A browser whose first `failures` script calls throw, as a page that is not ready would.
    class FailingBrowser : CefWebBrowser
    {
        public int failures, calls;
        public override void executejavalistorcomplex(string script)
        {
            if (calls++ < failures) throw new InvalidOperationException("page not ready");
            base.executejavalistorcomplex(script);
        }
    }

    [Fact]
    public void CallsReachTheBrowserWithTheirScripts()
    {
        var dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")));
        string voice = Path.Combine(dir.FullName, "it's.amr");
        File.WriteAllBytes(voice, new byte[1]);
        var browser = new CefWebBrowser();
        try
        {
            ChatWebPage.ShowChatOnWebPage(browser, "AddRows([])");
            ChatWebPage.ClearChatOnWebPage(browser);
            ChatWebPage.ShowMoreButton(browser, true);
            ChatWebPage.ShowMoreButton(browser, false);
            ChatWebPage.PlayVoice(browser, Path.Combine(dir.FullName, "missing.amr"));
            ChatWebPage.PlayVoice(browser, voice);
            ChatWebPage.ControlVoiceView(browser, "v7", true);
        }
        finally { dir.Delete(true); }

        Assert.Equal(new[]
        {
            "AddRows([])", "ClearDivRows()", "ShowMoreButton('visible');", "ShowMoreButton('hidden');",
            "PlayVoice('file:///" + voice.Replace("\\", "\\\\").Replace("it's", "it\\'s") + "');",
            "ControlVoiceView('v7',true);",
        }, browser.Scripts);
    }

    [Fact]
    public void AFailedCallIsRetriedOnceOnly()
    {
        var once = new FailingBrowser { failures = 1 };
        ChatWebPage.ClearChatOnWebPage(once);
        Assert.Equal(new[] { "ClearDivRows()" }, once.Scripts);

        var always = new FailingBrowser { failures = int.MaxValue };
        Assert.Throws<InvalidOperationException>(() => ChatWebPage.ControlVoiceView(always, "v7", false));
        Assert.Equal(2, always.calls);
    }
}
