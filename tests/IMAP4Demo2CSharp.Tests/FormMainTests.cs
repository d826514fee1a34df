// 006_IMAP4Demo2, C# edition: the mail list through the form as its Main builds it.
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using NUnit.Framework;

public class FormMainTests
{
    [Test]
    public void GetMailListShowsTheLicenceRefusalThroughDisplayError()
    {
        using (var form = new IMAP4Demo2.FormMain())
        {
            form.Show();
            Application.DoEvents();
            Assert.AreEqual("MailBee IMAP4 Demo 2 C#", form.Text);
            form.Controls.Find("textBoxKey", true).Single().Text = "any key";

            var shown = Press((Button)form.Controls.Find("buttonGetMailList", true).Single());

            CollectionAssert.AreEqual(new[] { "The licence key is not valid, Error#10" }, shown);
            Assert.AreEqual("Failed...", form.Controls.Find("labelStatus", true).Single().Text);
        }
    }

    /// <summary>Clicks the button and returns the text of every message box it opened, closing each.</summary>
    static List<string> Press(Button button)
    {
        var messages = new List<string>();
        // A Forms timer is used because a message box blocks inside its own message loop. Its
        // ticks still run there, so the box can be read and closed, and PerformClick returns.
        using (var timer = new Timer { Interval = 50 })
        {
            timer.Tick += (sender, e) =>
            {
                // The list is copied first because Close removes the form from OpenForms while the
                // loop runs.
                foreach (var open in Application.OpenForms.Cast<Form>().ToArray())
                {
                    // Forms without a private msgbox_text field are skipped, so they stay open.
                    var text = open.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
                    if (text == null) continue;
                    messages.Add((string)text.GetValue(open));
                    open.Close();
                }
            };
            timer.Start();
            button.PerformClick();
        }
        return messages;
    }
}
