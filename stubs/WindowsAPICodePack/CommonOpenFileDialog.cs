// Stand-in for the Windows API Code Pack's CommonOpenFileDialog (Vista IFileOpenDialog wrapper). It
// hands on to the WinForms dialogs: FolderBrowserDialog when IsFolderPicker is set, else OpenFileDialog.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Microsoft.WindowsAPICodePack.Dialogs
{
    public enum CommonFileDialogResult
    {
        None = 0,
        Ok = 1,
        Cancel = 2
    }

    public class CommonOpenFileDialog : IDisposable
    {
        private readonly List<string> fileNames = new List<string>();

        public bool IsFolderPicker { get; set; }

        public bool Multiselect { get; set; }

        /// <summary>Kept for the callers; the WinForms dialogs show file system items only.</summary>
        public bool AllowNonFileSystemItems { get; set; }

        public string Title { get; set; }

        public string InitialDirectory { get; set; }

        /// <summary>The first item chosen.</summary>
        public string FileName
        {
            get
            {
                if (fileNames.Count == 0)
                    throw new InvalidOperationException("No file or folder has been chosen.");
                return fileNames[0];
            }
        }

        public CommonFileDialogResult ShowDialog()
        {
            fileNames.Clear();
            if (IsFolderPicker)
            {
                // FolderBrowserDialog picks one folder, so Multiselect has no effect here.
                using (FolderBrowserDialog dlg = new FolderBrowserDialog())
                {
                    dlg.ShowNewFolderButton = true;
                    if (!string.IsNullOrEmpty(Title))
                        dlg.Description = Title;
                    if (!string.IsNullOrEmpty(InitialDirectory))
                        dlg.SelectedPath = InitialDirectory;
                    if (dlg.ShowDialog() != DialogResult.OK)
                        return CommonFileDialogResult.Cancel;
                    fileNames.Add(dlg.SelectedPath);
                }
            }
            else
            {
                using (OpenFileDialog dlg = new OpenFileDialog())
                {
                    dlg.Multiselect = Multiselect;
                    if (!string.IsNullOrEmpty(Title))
                        dlg.Title = Title;
                    if (!string.IsNullOrEmpty(InitialDirectory))
                        dlg.InitialDirectory = InitialDirectory;
                    if (dlg.ShowDialog() != DialogResult.OK)
                        return CommonFileDialogResult.Cancel;
                    fileNames.AddRange(dlg.FileNames);
                }
            }
            return CommonFileDialogResult.Ok;
        }

        public void Dispose()
        {
        }
    }
}
