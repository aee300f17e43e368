/*
 * Keeps static, process-wide registries of the current screen's layout items and moves their state
 * to and from ElvetixLayout objects. CaptureLayout reads the registered items that the capture
 * settings select. ApplyLayout writes a layout back inside a suspended layout pass of the main
 * form: the dock layout first, then controls, grids, tab controls and splitters. The dock
 * manager's binary state goes through a temporary file and is stored as base64. UnlockLayout takes
 * a full snapshot before opening the designer, so LockLayout(false) can restore it; Clear locks
 * with changes kept and then empties every registry.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Infragistics.Win.UltraWinDock;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// Holds the screen's layout items (containers, controls, grids, tab controls, splitters and
    /// docked panes), captures their state into an ElvetixLayout and applies a layout to them, and
    /// runs the screen designer (unlock, pick and move controls, lock).
    /// </summary>
    public static class ElvetixLayoutManager
    {
        /// <summary>
        /// The full snapshot taken by UnlockLayout; it is null while the layout is locked.
        /// </summary>
        private static ElvetixLayout _layoutBeforeUnlock;
        /// <summary>
        /// Exists only while the layout is unlocked.
        /// </summary>
        private static ElvetixControlLayoutPropertiesDialog _propertiesDialog;

        static ElvetixLayoutManager()
        {
            Containers = new ElvetixControlContainerCollection();
            // Each collection is indexed by the ID its selector returns for an item.
            Controls = new ElvetixLayoutItemCollection<ElvetixControlID, ElvetixControlBase>(c => c.ID);
            Grids = new ElvetixLayoutItemCollection<GridID, ElvetixGridControl>(c => c.ID);
            TabControls = new ElvetixLayoutItemCollection<TabControlID, ElvetixTabControl>(c => c.ID);
            SplitterControls = new ElvetixLayoutItemCollection<SplitterControlID, ElvetixSplitterControl>(c => c.ID);
            DockControls = new ElvetixLayoutItemCollection<ElvetixDockControlID, ElvetixDockControl>(c => c.ID);
            PickControl = new ElvetixPickControl();
            // Picking a control in the designer passes it to the properties dialog.
            PickControl.ControlSelected += PickControl_ControlSelected;
        }

        /// <summary>
        /// Raised while a dock layout is applied, once for each dock control the screen has not
        /// created yet.
        /// </summary>
        public static event DockControlInitializeEventHandler DockControlInitialize;

        public static ElvetixControlContainerCollection Containers { get; private set; }
        public static ElvetixLayoutItemCollection<ElvetixControlID, ElvetixControlBase> Controls { get; private set; }
        public static ElvetixLayoutItemCollection<GridID, ElvetixGridControl> Grids { get; private set; }
        public static ElvetixLayoutItemCollection<TabControlID, ElvetixTabControl> TabControls { get; private set; }
        public static ElvetixLayoutItemCollection<SplitterControlID, ElvetixSplitterControl> SplitterControls { get; private set; }
        public static ElvetixLayoutItemCollection<ElvetixDockControlID, ElvetixDockControl> DockControls { get; private set; }
        public static ElvetixPickControl PickControl { get; private set; }

        public static UltraDockManager MainDockManager { get; set; }
        public static Form MainForm { get; set; }

        /// <summary>
        /// The layouts the user left each screen with, and the screens' default layouts.
        /// </summary>
        public static ElvetixLayout ReceiveLayout { get; set; }
        public static ElvetixLayout SortLayout { get; set; }
        public static ElvetixLayout ToDoLayout { get; set; }
        public static ElvetixLayout DefaultReceiveLayout { get; set; }
        public static ElvetixLayout DefaultSortLayout { get; set; }
        public static ElvetixLayout DefaultToDoLayout { get; set; }

        public static bool IsLayoutUnlocked { get; private set; }

        /// <summary>
        /// Forgets every registered item (the screen that registered them is going away).
        /// </summary>
        public static void Clear()
        {
            if (IsLayoutUnlocked)
            {
                // Ends the designer with its changes kept, so nothing is rolled back onto items
                // that are about to be dropped.
                LockLayout(true);
            }
            PickControl.UnwireAll();
            Containers.Clear();
            Controls.Clear();
            Grids.Clear();
            TabControls.Clear();
            SplitterControls.Clear();
            DockControls.Clear();
        }

        /// <summary>
        /// Settings that capture everything registered.
        /// </summary>
        public static LayoutCaptureSettings GetAllCaptureSettings()
        {
            // Turns on control and dock layout and every part of each currently registered grid,
            // tab control and splitter; items registered later are not included.
            var settings = new LayoutCaptureSettings();
            settings.ControlLayout = true;
            settings.DockLayout = true;
            foreach (ElvetixGridControl grid in Grids) settings.GridSettings[grid.ID] = GridPropertyCaptureSettings.All;
            foreach (ElvetixTabControl tab in TabControls) settings.TabSettings[tab.ID] = TabPropertyCaptureSettings.All;
            foreach (ElvetixSplitterControl splitter in SplitterControls) settings.SplitterSettings[splitter.ID] = SplitterPropertyCaptureSettings.All;
            return settings;
        }

        public static ElvetixLayout CaptureLayout(LayoutCaptureSettings settings)
        {
            if (settings == null)
            {
                throw new ArgumentNullException("settings");
            }

            var layout = new ElvetixLayout();
            // A control whose CaptureProperties returns null is left out of the layout.
            if (settings.ControlLayout)
            {
                foreach (ElvetixControlBase control in Controls)
                {
                    ElvetixControlLayoutProperties properties = control.CaptureProperties();
                    if (properties != null)
                    {
                        layout.Controls[control.ID] = properties;
                    }
                }
            }
            // Skipped without a main dock manager; the stored text is the base64 of the
            // SaveAsBinary bytes.
            if (settings.DockLayout && MainDockManager != null)
            {
                using (MemoryStream stream = CaptureDockLayout())
                {
                    layout.DockLayout = Convert.ToBase64String(stream.ToArray());
                }
            }
            // Entries for IDs that are not registered, or set to None, are skipped, so the layout
            // holds only items on the current screen.
            foreach (KeyValuePair<GridID, GridPropertyCaptureSettings> pair in settings.GridSettings)
            {
                if (pair.Value != GridPropertyCaptureSettings.None && Grids.Contains(pair.Key))
                {
                    layout.Grids[pair.Key] = Grids[pair.Key].CaptureProperties(pair.Value);
                }
            }
            foreach (KeyValuePair<TabControlID, TabPropertyCaptureSettings> pair in settings.TabSettings)
            {
                if (pair.Value != TabPropertyCaptureSettings.None && TabControls.Contains(pair.Key))
                {
                    layout.TabControls[pair.Key] = TabControls[pair.Key].CaptureProperties(pair.Value);
                }
            }
            foreach (KeyValuePair<SplitterControlID, SplitterPropertyCaptureSettings> pair in settings.SplitterSettings)
            {
                if (pair.Value != SplitterPropertyCaptureSettings.None && SplitterControls.Contains(pair.Key))
                {
                    layout.Splitters[pair.Key] = SplitterControls[pair.Key].CaptureProperties(pair.Value);
                }
            }
            return layout;
        }

        /// <summary>
        /// Applies the parts the layout holds. Optional controls (registered by type) are created
        /// when the layout holds them and removed when it holds controls but not them.
        /// </summary>
        public static void ApplyLayout(ElvetixLayout layout)
        {
            if (layout == null)
            {
                throw new ArgumentNullException("layout");
            }

            // Suspended so that each move and resize does not run its own layout pass. The finally
            // block resumes layout even when applying throws, for example when the dock text is
            // not valid base64.
            if (MainForm != null)
            {
                MainForm.SuspendLayout();
            }
            try
            {
                if (!string.IsNullOrEmpty(layout.DockLayout) && MainDockManager != null)
                {
                    ApplyDockLayout(Convert.FromBase64String(layout.DockLayout));
                }
                // A control with an entry gets the properties stored, then
                // InstantiateDefaultInstance, then the properties applied, in that order. An
                // optional control without an entry loses its instance only when the layout holds
                // some controls, so a layout captured without control layout leaves optional
                // controls alone.
                foreach (ElvetixControlBase control in Controls)
                {
                    ElvetixControlLayoutProperties properties;
                    if (layout.Controls.TryGetValue(control.ID, out properties))
                    {
                        control.Properties = properties;
                        control.InstantiateDefaultInstance();
                        control.ApplyProperties(properties);
                    }
                    else if (layout.Controls.Count > 0 && control is ElvetixControl && ((ElvetixControl)control).IsOptional)
                    {
                        ((ElvetixControl)control).RemoveInstance();
                    }
                }
                // Saved entries for grids, tab controls or splitters not registered on this screen
                // are ignored.
                foreach (KeyValuePair<GridID, ElvetixGridProperties> pair in layout.Grids)
                {
                    if (Grids.Contains(pair.Key)) Grids[pair.Key].ApplyProperties(pair.Value);
                }
                foreach (KeyValuePair<TabControlID, TabControlProperties> pair in layout.TabControls)
                {
                    if (TabControls.Contains(pair.Key)) TabControls[pair.Key].ApplyProperties(pair.Value);
                }
                foreach (KeyValuePair<SplitterControlID, SplitterControlProperties> pair in layout.Splitters)
                {
                    if (SplitterControls.Contains(pair.Key)) SplitterControls[pair.Key].ApplyProperties(pair.Value);
                }
            }
            finally
            {
                if (MainForm != null)
                {
                    MainForm.ResumeLayout(true);
                }
            }
        }

        /// <summary>
        /// The main dock manager's panes as its SaveAsBinary writes them.
        /// </summary>
        public static MemoryStream CaptureDockLayout()
        {
            if (MainDockManager == null)
            {
                throw new InvalidOperationException("No main dock manager is set.");
            }
            // SaveAsBinary is given a file path here, so the bytes are read back from a temporary
            // file that the finally block deletes even when saving throws.
            string file = Path.GetTempFileName();
            try
            {
                MainDockManager.SaveAsBinary(file);
                return new MemoryStream(File.ReadAllBytes(file));
            }
            finally
            {
                File.Delete(file);
            }
        }

        private static void ApplyDockLayout(byte[] dockLayout)
        {
            // The screen creates its panes on request, so that the saved layout finds all of them.
            foreach (ElvetixDockControlID id in new HashSet<ElvetixDockControlID>((ElvetixDockControlID[])Enum.GetValues(typeof(ElvetixDockControlID))))
            {
                // None and panes already registered are skipped, and so is every ID when no
                // handler is subscribed. Enum.GetValues lists members that share a value more than
                // once, which the HashSet removes.
                if (id == ElvetixDockControlID.None || DockControls.Contains(id) || DockControlInitialize == null)
                {
                    continue;
                }
                var args = new DockControlInitArgs(id);
                DockControlInitialize(args);
                // Contains is checked again because the handler may have registered the pane
                // itself. A handler that leaves ControlPane null adds nothing.
                if (args.ControlPane != null && !DockControls.Contains(id))
                {
                    DockControls.Add(new ElvetixDockControl(id, args.ControlPane));
                }
            }

            // LoadFromBinary is given a file path, so the bytes go through a temporary file that
            // is deleted even when loading throws.
            string file = Path.GetTempFileName();
            try
            {
                File.WriteAllBytes(file, dockLayout);
                MainDockManager.LoadFromBinary(file);
            }
            finally
            {
                File.Delete(file);
            }
        }

        /// <summary>
        /// A copy of the layout (with its image, for the preview) for another screen: it keeps the grids, tab
        /// controls and splitters that the other screen's default layout has, when one is set.
        /// </summary>
        public static ElvetixLayout ConvertLayoutToType(ElvetixLayout layout, LayoutType type)
        {
            var converted = new ElvetixLayout(layout);
            converted.Type = type;

            // Any other type, or a default layout that is not set, leaves target null and keeps
            // every item.
            ElvetixLayout target = type == LayoutType.Receive ? DefaultReceiveLayout : type == LayoutType.Sort ? DefaultSortLayout : type == LayoutType.ToDo ? DefaultToDoLayout : null;
            if (target != null)
            {
                // Only keys are compared. For example, if the layout has grids A and B and the
                // target default has only A, B is dropped. Control and dock layout are kept as
                // they are.
                RemoveMissing(converted.Grids, target.Grids);
                RemoveMissing(converted.TabControls, target.TabControls);
                RemoveMissing(converted.Splitters, target.Splitters);
            }
            return converted;
        }

        private static void RemoveMissing<TId, TProp>(Dictionary<TId, TProp> items, Dictionary<TId, TProp> keep)
        {
            // The keys are copied first because removing from a dictionary while enumerating it
            // throws.
            foreach (TId id in new List<TId>(items.Keys))
            {
                if (!keep.ContainsKey(id))
                {
                    items.Remove(id);
                }
            }
        }

        /// <summary>
        /// Starts the screen designer: every control can be picked and moved, and the control
        /// properties dialog opens.
        /// </summary>
        public static void UnlockLayout()
        {
            if (IsLayoutUnlocked)
            {
                return;
            }
            // The snapshot is taken before the flag is set. A second call while unlocked returns
            // early, so the first snapshot is kept.
            _layoutBeforeUnlock = CaptureLayout(GetAllCaptureSettings());
            IsLayoutUnlocked = true;
            foreach (ElvetixControlBase control in Controls)
            {
                // Controls without a base control are not unlocked, though LockLayout calls Lock
                // on every control.
                if (control.BaseControl != null)
                {
                    control.Unlock();
                }
            }

            _propertiesDialog = new ElvetixControlLayoutPropertiesDialog();
            _propertiesDialog.StartPosition = FormStartPosition.Manual;
            if (MainForm != null)
            {
                // Places the dialog at the main form's top-right corner, with the form as its
                // owner.
                _propertiesDialog.Location = new System.Drawing.Point(MainForm.Right - _propertiesDialog.Width, MainForm.Top);
                _propertiesDialog.Show(MainForm);
            }
            else
            {
                _propertiesDialog.Show();
            }
        }

        /// <summary>
        /// Ends the screen designer; without keepChanges the layout from before it started comes
        /// back.
        /// </summary>
        public static void LockLayout(bool keepChanges)
        {
            if (!IsLayoutUnlocked)
            {
                return;
            }
            // Cleared first, so a second call, or one made during the rollback below, returns at
            // once.
            IsLayoutUnlocked = false;
            foreach (ElvetixControlBase control in Controls)
            {
                control.Lock();
            }
            PickControl.UnwireAll();
            if (_propertiesDialog != null)
            {
                _propertiesDialog.Close();
                _propertiesDialog.Dispose();
                _propertiesDialog = null;
            }
            // The rollback applies the full snapshot, which replaces the designer's moves.
            if (!keepChanges && _layoutBeforeUnlock != null)
            {
                ApplyLayout(_layoutBeforeUnlock);
            }
            _layoutBeforeUnlock = null;
        }

        /// <summary>
        /// Passes the selection on only while the dialog is open.
        /// </summary>
        private static void PickControl_ControlSelected(object sender, EventArgs e)
        {
            if (_propertiesDialog != null)
            {
                _propertiesDialog.SelectedControl = PickControl.SelectedControl;
            }
        }
    }
}
