// Stands in for Word's object model (Microsoft.Office.Interop.Word): the application and its selection.
namespace Microsoft.Office.Interop.Word
{
    public interface _Application
    {
        Selection Selection { get; }
    }

    public class Application : _Application
    {
        public Selection Selection { get; } = new Selection();
    }

    /// <summary>The selected text; the host sets it.</summary>
    public class Selection
    {
        public string Text { get; set; }
        public Font Font { get; } = new Font();
    }

    public class Font
    {
        public string Name { get; set; }
        public float Size { get; set; }
    }
}
