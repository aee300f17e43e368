using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinTree;

namespace TalriTia.Infragistics.Win
{
    /// <summary>
    /// A tree of the file system's folders: the drives (or the root) at the top, each folder's
    /// subfolders read when it is expanded. A node's key is its full path.
    /// </summary>
    public class UltraExplorerTree : UltraTree
    {
        private const string PlaceholderKey = "\0";

        public UltraExplorerTree()
        {
            BeforeExpand += UltraExplorerTree_BeforeExpand;
        }

        /// <summary>Replaces the nodes with one per ready drive, each collapsed.</summary>
        public void CreateRootNodes()
        {
            Nodes.Clear();

            foreach (DriveInfo drive in DriveInfo.GetDrives().Where(d => d.IsReady))
            {
                Nodes.Add(CreateFolderNode(drive.RootDirectory.FullName, drive.Name));
            }
        }

        public string GetFullPath(UltraTreeNode node)
        {
            return node == null ? null : node.Key;
        }

        /// <summary>
        /// Expands the nodes down the given path and selects the deepest folder of it that exists.
        /// Returns that node, or null when not even the drive is in the tree.
        /// </summary>
        public UltraTreeNode SelectFolder(string path)
        {
            if (String.IsNullOrEmpty(path))
            {
                return null;
            }

            string full = Path.GetFullPath(path).TrimEnd(Path.DirectorySeparatorChar);
            UltraTreeNode found = null;
            TreeNodeCollection nodes = Nodes;

            while (nodes != null)
            {
                UltraTreeNode next = nodes.OfType<UltraTreeNode>().FirstOrDefault(n => IsSameOrParent(n.Key, full));

                if (next == null)
                {
                    break;
                }

                found = next;

                if (String.Equals(next.Key.TrimEnd(Path.DirectorySeparatorChar), full, StringComparison.OrdinalIgnoreCase))
                {
                    break;
                }

                next.Expand();
                nodes = next.Nodes;
            }

            if (found != null)
            {
                found.Selected = true;
                found.EnsureVisible();
            }

            return found;
        }

        private static bool IsSameOrParent(string folder, string path)
        {
            string f = folder.TrimEnd(Path.DirectorySeparatorChar);

            return String.Equals(f, path, StringComparison.OrdinalIgnoreCase)
                || path.StartsWith(f + Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
                || f.Length == 0;
        }

        private static UltraTreeNode CreateFolderNode(string path, string text)
        {
            UltraTreeNode node = new UltraTreeNode(path, text);

            // A placeholder child gives the node its [+] until it is expanded and read.
            node.Nodes.Add(new UltraTreeNode(PlaceholderKey, String.Empty));

            return node;
        }

        private void UltraExplorerTree_BeforeExpand(object sender, TreeViewCancelEventArgs e)
        {
            if (e.Node.Nodes.Count != 1 || e.Node.Nodes[0].Name != PlaceholderKey)
            {
                return;
            }

            e.Node.Nodes.Clear();

            try
            {
                foreach (string dir in Directory.GetDirectories(e.Node.Name).OrderBy(d => d, StringComparer.OrdinalIgnoreCase))
                {
                    e.Node.Nodes.Add(CreateFolderNode(dir, Path.GetFileName(dir)));
                }
            }
            catch (UnauthorizedAccessException)
            {
                // A folder that cannot be read shows no subfolders.
            }
            catch (IOException)
            {
            }
        }
    }
}
