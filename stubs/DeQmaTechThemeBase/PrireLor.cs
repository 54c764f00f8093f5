// Stand-in for the maker's theme library under its other names (PrireLorTechThemeBase, PrireLorListView): the same controls as DeQmaTechThemeBase.
namespace PrireLorTechThemeBase.NumericUpDown
{
    public class RoundedNumericUpDown : DeQmaTechThemeBase.NumericUpDown.RoundedNumericUpDown { }
}

namespace PrireLorTechThemeBase.ProgressBar
{
    public class SegmentProgressBar : DeQmaTechThemeBase.ProgressBar.SegmentProgressBar { }
}

namespace PrireLorListView
{
    public class ListViewEmbeddedControls : DeQmaTechThemeBase.ListView.ListViewEmbeddedControls { }
}
