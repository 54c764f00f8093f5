// Stand-in for the maker's Vista-style file dialogs (DeQma.FileFolderDialogs): the Windows Forms open and save dialogs behind the same members.
using System.ComponentModel;
using System.Windows.Forms;

namespace DeQma.FileFolderDialogs
{
    public class VistaOpenFileDialog : Component
    {
        public string FileName { get; set; } = "";
        public string[] FileNames { get; private set; } = new string[0];
        public string Filter { get; set; } = "";
        public string Title { get; set; } = "";
        public bool Multiselect { get; set; }

        public DialogResult ShowDialog()
        {
            using (var d = new OpenFileDialog { FileName = FileName, Filter = Filter, Title = Title, Multiselect = Multiselect })
            {
                var r = d.ShowDialog();
                if (r == DialogResult.OK) { FileName = d.FileName; FileNames = d.FileNames; }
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

        public DialogResult ShowDialog()
        {
            using (var d = new SaveFileDialog { FileName = FileName, Filter = Filter, FilterIndex = FilterIndex, Title = Title, AddExtension = AddExtension, DefaultExt = (DefaultExt ?? "").TrimStart('.'), SupportMultiDottedExtensions = SupportMultiDottedExtensions })
            {
                var r = d.ShowDialog();
                if (r == DialogResult.OK) { FileName = d.FileName; FilterIndex = d.FilterIndex; }
                return r;
            }
        }
    }
}
