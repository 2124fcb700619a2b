/*
 * Plain data holder: an integer tag, display text, and checked and enabled flags.
 */
namespace PritaFen.Classes
{
    public class MapControllerChainHelper
    {
        public int Tag { get; set; }
        public string Text { get; set; }
        public bool IsChecked { get; set; }
        public bool IsEnabled { get; set; }
    }
}
