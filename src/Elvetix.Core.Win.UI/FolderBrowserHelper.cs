using TalriTia.Core;
using Microsoft.WindowsAPICodePack.Dialogs;
using System;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI
{
    public static class FolderBrowserHelper
    {
        /// <summary>
        /// Selects a folder and initial starting point.  On Windows 7, uses the new COMMON dialog dialog to select a folder
        /// that allows the user to create a folder and enter in the path directly
        /// </summary>
        /// <param name="title"></param>
        /// <param name="initialDirectory"></param>
        /// <param name="selectedPath"></param>
        /// <returns></returns>
        public static bool TrySelectFolder(string title, string initialDirectory, out string selectedPath)
        {
            // When IsVistaOrLater is true, CommonOpenFileDialog is used. Otherwise the classic
            // FolderBrowserDialog is used.
            if (EnvironmentEx.IsVistaOrLater == true)
            {
                return (TrySelectFolderVista(title, initialDirectory, out selectedPath));
            }

            return (TrySelectFolderXP(title, initialDirectory, out selectedPath));
        }

        /// <summary>
        /// when a folder is selected on XP and above, uses the FolderBrowserDialog box
        /// </summary>
        /// <param name="title"></param>
        /// <param name="initialDirectory"></param>
        /// <param name="selectedPath"></param>
        /// <returns></returns>
        private static bool TrySelectFolderXP(string title, string initialDirectory, out string selectedPath)
        {
            // If the dialog is cancelled, the method returns false and selectedPath stays null.
            selectedPath = null;

            using (FolderBrowserDialog dlg = new FolderBrowserDialog())
            {
                // The browser is rooted at the Desktop. A non-empty initialDirectory is
                // preselected inside that tree.
                dlg.RootFolder = Environment.SpecialFolder.Desktop;

                if (String.IsNullOrEmpty(initialDirectory) == false)
                {
                    dlg.SelectedPath = initialDirectory;
                }

                // An empty title leaves the dialog's default description in place.
                if (String.IsNullOrEmpty(title) == false)
                {
                    dlg.Description = title;
                }

                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    selectedPath = dlg.SelectedPath;
                    return (true);
                }
            }
            return (false);
        }

        /// <summary>
        /// When a folder is selected on VISTA and above, uses the newer CommonOpenFileDialog which allows folder creaiton 
        /// and full path entry
        /// </summary>
        /// <param name="title"></param>
        /// <param name="initialDirectory"></param>
        /// <param name="selectedPath"></param>
        /// <returns></returns>
        private static bool TrySelectFolderVista(string title, string initialDirectory, out string selectedPath)
        {
            selectedPath = null;

            using (var dlg = new CommonOpenFileDialog())
            {
                dlg.IsFolderPicker = true;
                dlg.Multiselect = false;
                dlg.AllowNonFileSystemItems = true;
                // The title is assigned even when it is null or empty, unlike the
                // FolderBrowserDialog path.
                dlg.Title = title;

                if (String.IsNullOrEmpty(initialDirectory) == false)
                {
                    // An empty initialDirectory leaves the dialog at its own default location.
                    dlg.InitialDirectory = initialDirectory;
                }

                if (dlg.ShowDialog() == CommonFileDialogResult.Ok)
                {
                    selectedPath = dlg.FileName;
                    return (true);
                }
            }
            return (false);
        }
    }
}
