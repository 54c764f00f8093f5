// Stand-in for the maker's Vista-style file and folder dialogs (DeQma.FileFolderDialogs, also named PrireLor.FileFolderDialogs): the Windows Forms open, save and folder dialogs behind the same members.
using System.ComponentModel;
using System.Windows.Forms;

namespace DeQma.FileFolderDialogs
{
    public class VistaOpenFileDialog : Component
    {
        public string FileName { get; set; } = "";
        public string[] FileNames { get; private set; } = new string[0];
        public string Filter { get; set; } = "";
        public int FilterIndex { get; set; } = 1;
        public string Title { get; set; } = "";
        public bool Multiselect { get; set; }

        public DialogResult ShowDialog() { return ShowDialog(null); }

        public DialogResult ShowDialog(IWin32Window owner)
        {
            using (var d = new OpenFileDialog { FileName = FileName, Filter = Filter, FilterIndex = FilterIndex, Title = Title, Multiselect = Multiselect })
            {
                var r = owner == null ? d.ShowDialog() : d.ShowDialog(owner);
                if (r == DialogResult.OK) { FileName = d.FileName; FileNames = d.FileNames; FilterIndex = d.FilterIndex; }
                return r;
            }
        }
    }

    public class VistaSaveFileDialog : Component
    {
        public string FileName { get; set; } = "";
        public string Filter { get; set; } = "";
        public int FilterIndex { get; set; } = 1;
        public string Title { get; set; } = "";
        public bool AddExtension { get; set; } = true;
        public string DefaultExt { get; set; } = "";
        public bool SupportMultiDottedExtensions { get; set; }

        public DialogResult ShowDialog() { return ShowDialog(null); }

        public DialogResult ShowDialog(IWin32Window owner)
        {
            using (var d = new SaveFileDialog { FileName = FileName, Filter = Filter, FilterIndex = FilterIndex, Title = Title, AddExtension = AddExtension, DefaultExt = (DefaultExt ?? "").TrimStart('.'), SupportMultiDottedExtensions = SupportMultiDottedExtensions })
            {
                var r = owner == null ? d.ShowDialog() : d.ShowDialog(owner);
                if (r == DialogResult.OK) { FileName = d.FileName; FilterIndex = d.FilterIndex; }
                return r;
            }
        }
    }

    public class VistaFolderBrowserDialog : Component
    {
        public string Description { get; set; } = "";
        public string SelectedPath { get; set; } = "";
        public bool ShowNewFolderButton { get; set; } = true;
        /// <summary>Kept for the callers; the Windows Forms folder dialog shows the description in its body.</summary>
        public bool UseDescriptionForTitle { get; set; }

        public DialogResult ShowDialog() { return ShowDialog(null); }

        public DialogResult ShowDialog(IWin32Window owner)
        {
            using (var d = new FolderBrowserDialog { Description = Description, SelectedPath = SelectedPath, ShowNewFolderButton = ShowNewFolderButton })
            {
                var r = owner == null ? d.ShowDialog() : d.ShowDialog(owner);
                if (r == DialogResult.OK) SelectedPath = d.SelectedPath;
                return r;
            }
        }
    }
}

namespace PrireLor.FileFolderDialogs
{
    public class VistaOpenFileDialog : DeQma.FileFolderDialogs.VistaOpenFileDialog { }
    public class VistaSaveFileDialog : DeQma.FileFolderDialogs.VistaSaveFileDialog { }
    public class VistaFolderBrowserDialog : DeQma.FileFolderDialogs.VistaFolderBrowserDialog { }
}
