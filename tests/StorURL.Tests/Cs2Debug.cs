using System; using System.Linq; using System.Windows.Forms; using Xunit;
namespace StorURL.Tests { public class Cs2Debug { [Fact] public void Dbg() {
  using (StorURLForm f = TestDb.Open()) {
    TestDb.Select(f, "Default");
    string seen = null;
    TestDb.OnForm<AddBookmark>(d =>
    {
        Console.WriteLine("dialog open");
        d.BookmarkURL = "http://one.example/";
        TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
        var b = TestDb.Get<Button>(d, "bOK");
        Console.WriteLine("canselect " + b.CanSelect + " vis " + b.Visible);
        b.PerformClick();
        Console.WriteLine("after click1 seen=" + seen + " dr=" + d.DialogResult + " forms=" + string.Join(",", Application.OpenForms.Cast<Form>().Select(x => x.GetType().Name + ":" + x.Visible)));
        d.BookmarkName = "One";
        b.PerformClick();
        Console.WriteLine("after click2 dr=" + d.DialogResult);
    });
    TestDb.Click(f, "newBookmarkToolStripMenuItem");
    Console.WriteLine("seen: " + seen);
  } } } }
