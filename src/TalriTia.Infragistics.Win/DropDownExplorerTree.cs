/*
 * Pairs an UltraTextEditor with a drop-down button whose drop-down is an UltraExplorerTree of
 * folders. Before each drop-down the tree is rebuilt, collapsed and pointed at the folder in the
 * current text. A left click on a node's content or the Enter key writes the selected node's full
 * path into the editor and closes the drop-down. Double-clicks on controls inside the editor are
 * re-raised as TextBoxDoubleClicked, and the control's height follows the editor's.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinTree;
using Infragistics.Win;

namespace TalriTia.Infragistics.Win
{
    public partial class DropDownExplorerTree : UserControl
    {
        public event EventHandler TextBoxDoubleClicked;

        private UltraExplorerTree _folderTree;
        /// <summary>
        /// Set by a left mouse-down on a node's content area, so the following mouse-up knows
        /// whether to pick the node.
        /// </summary>
        private bool isMouseDownInNodeArea;

        public DropDownExplorerTree()
        {
            InitializeComponent();
            // Must follow InitializeComponent, which adds the "FolderTree" button this tree is
            // attached to.
            _folderTree = InitFolderTree();
        }

        [Browsable(false)]
        public UltraExplorerTree FolderTree
        {
            get { return _folderTree; }
        }

        private UltraExplorerTree InitFolderTree()
        {
            UltraExplorerTree ft = new UltraExplorerTree();
            ft.MouseUp += new MouseEventHandler(OnFolderTreeMouseUp);
            ft.MouseDown += new MouseEventHandler(OnFolderTreeMouseDown);
            ft.KeyDown += new KeyEventHandler(OnFolderTreeKeyDown);

            DropDownEditorButton ddbtn = (DropDownEditorButton)UltraTextEditor1.ButtonsRight["FolderTree"];
            ddbtn.Control = ft;

            ft.Width = this.Width;
            // Width is reset to the control's width at every drop-down; the height stays at 300
            // pixels.
            ft.Height = 300;
            return ft;
        }

        /// <summary>
        /// Click to select the node, not just clicking on the [+] and [-] to expand or collapse the node
        /// </summary>
        void OnFolderTreeMouseUp(object sender, MouseEventArgs e)
        {
            // A mouse-up after a press on the [+]/[-] indicator or outside a node leaves the
            // drop-down open, so expanding a node does not select it.
            if (isMouseDownInNodeArea)
            {
                UltraExplorerTree ft = (UltraExplorerTree)sender;
                DropDownEditorButton ddbtn = DropDownEditorButton.FromControl(ft);

                if (ft != null && ddbtn != null)
                {
                    // With no selected node the drop-down closes without changing the value.
                    if (ft.SelectedNodes.Count > 0)
                        ddbtn.Editor.Value = ft.GetFullPath(ft.SelectedNodes[0]);

                    ddbtn.CloseUp();
                }
            }
        }

        void OnFolderTreeMouseDown(object sender, MouseEventArgs e)
        {
            isMouseDownInNodeArea = false;

            if (e.Button == MouseButtons.Left)
            {
                UltraExplorerTree ft = (UltraExplorerTree)sender;

                if (ft != null)
                {
                    UIElement el = ft.UIElement.ElementFromPoint(new System.Drawing.Point(e.X, e.Y));

                    // Only a hit inside a node's client area that is not the expansion indicator
                    // counts as a node click.
                    if (el != null && !(el is ExpansionIndicatorUIElement) && el.GetAncestor(typeof(NodeClientAreaUIElement)) != null)
                        isMouseDownInNodeArea = true;
                }
            }
        }

        void OnFolderTreeKeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyData == Keys.Enter)
            {
                UltraExplorerTree ft = (UltraExplorerTree)sender;
                DropDownEditorButton ddbtn = DropDownEditorButton.FromControl(ft);

                if (ft != null && ddbtn != null)
                {
                    if (ft.SelectedNodes.Count > 0)
                        ddbtn.Editor.Value = ft.GetFullPath(ft.SelectedNodes[0]);

                    ddbtn.CloseUp();
                    e.Handled = true;
                }
            }
        }

        private void txtSaveTo_BeforeEditorButtonDropDown(object sender, BeforeEditorButtonDropDownEventArgs e)
        {
            if (e.Button.Key.Equals("FolderTree", StringComparison.InvariantCultureIgnoreCase))
            {
                try
                {
                    Cursor.Current = Cursors.WaitCursor;
                    UltraExplorerTree et =
                        (UltraExplorerTree)((DropDownEditorButton)e.Button).Control;
                    et.Width = Width;
                    // Root nodes are rebuilt on every drop-down and collapsed before the folder
                    // named by the editor's current text is selected.
                    et.CreateRootNodes();
                    et.CollapseAll();
                    et.SelectFolder(e.Button.Editor.CurrentEditText);
                }
                catch (Exception)
                {
                    // don't block the dropdown
                }
                finally
                {
                    // Runs even when building the tree fails; those exceptions are swallowed so
                    // the drop-down still opens.
                    Cursor.Current = Cursors.Default;
                }
            }
        }

        private void DropDownExplorerTree_Resize(object sender, EventArgs e)
        {
            // Keeps this control exactly as tall as the editor whenever the editor resizes.
            this.Height = UltraTextEditor1.Height;
        }

        /// <summary>
        /// Reads and writes the editor's text, and is marked browsable so it shows in the designer.
        /// </summary>
        [Browsable(true)]
        public override string Text
        {
            get
            {
                return this.UltraTextEditor1.Text;
            }
            set
            {
                this.UltraTextEditor1.Text = value;
            }
        }

        private void UltraTextEditor1_ControlAdded(object sender, ControlEventArgs e)
        {
            // Each control added to the editor gets the double-click relay; ControlRemoved
            // detaches it again.
            e.Control.DoubleClick += new EventHandler(Control_DoubleClick);
        }

        private void UltraTextEditor1_ControlRemoved(object sender, ControlEventArgs e)
        {
            e.Control.DoubleClick -= new EventHandler(Control_DoubleClick);
        }

        void Control_DoubleClick(object sender, EventArgs e)
        {
            this.OnTextBoxDoubleClick();
        }

        protected void OnTextBoxDoubleClick()
        {
            if (this.TextBoxDoubleClicked != null)
                this.TextBoxDoubleClicked(this, EventArgs.Empty);
        }
    }
}
