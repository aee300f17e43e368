using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Reflection;
using Infragistics.Win.UltraWinGrid;

namespace TalriTia.Infragistics.Win
{
    /// <summary>
    /// Keeps a baseline value for each registered control, taken at registration or at the last
    /// save, and tracks which controls were edited since then. SaveChanges keeps the edits;
    /// ClearChanges puts the baselines back.
    /// </summary>
    public class ControlValueChangedStateSaver : IDisposable
    {
        private Dictionary<Control, object> _hshControls;
        private Dictionary<Control, string> _hshControlsWithChangedValue;
        private bool _bListeningPaused = false;

        public ControlValueChangedStateSaver()
            : base()
        {
            _hshControls = new Dictionary<Control, object>();
            _hshControlsWithChangedValue = new Dictionary<Control, string>();
        }

        public event EventHandler ValueChanged;

        /// <summary>
        /// The name of the delegated handler function for type ValueChangedEventHandler
        /// (because we cannot call delegate for an event directly as in Java)
        /// </summary>
        const string Delegate_ControlValueChanged = "Control_ValueChanged";

        /// <summary>
        /// Add a control to the the list of controls to detect and record value changed event
        /// </summary>
        public void AddControl(Control ctl)
        {
            if (ctl == null)
                return;

            // A repeat registration is ignored, so the first baseline is kept and handlers are
            // never attached twice.
            if (_hshControls.ContainsKey(ctl))  // control already added to the listener list
                return;

            // The baseline is read before the change handler is attached; it is what RevertChanges
            // writes back and what later edits are compared with.
            _hshControls.Add(ctl, GetControlValue(ctl));
            // Hooking Disposed lets a disposed control drop out of both dictionaries by itself.
            ctl.Disposed += new EventHandler(Control_Disposing);
            AddValueChangedHandler(ctl);
        }

        /// <summary>
        /// Add a list of controls, detect and record value changed event
        /// </summary>
        public void AddControl(params Control[] controls)
        {
            AddControlRange(controls);
        }

        /// <summary>
        /// Add a list of controls, detect and record value changed event
        /// </summary>
        public void AddControlRange(IEnumerable<Control> controls)
        {
            foreach (Control i in controls)
                this.AddControl(i);
        }

        ///<summary>
        ///Determines whether any of these controls has changed since these were saved
        ///</summary>
        public bool HasValueChanged
        {
            get
            {
                // A control counts from its first change notification until a later notification
                // finds it back at its baseline.
                return (_hshControlsWithChangedValue.Count > 0);
            }
        }

        /// <summary>
        /// Whether the monitoring of changes is turned on
        /// </summary>
        public bool Enabled
        {
            get
            {
                return (!this._bListeningPaused);
            }
            set
            {
                this._bListeningPaused = (!value);
            }
        }

        ///<summary>
        ///Reverts any changes and clear these controls
        ///</summary>
        public void ClearChanges()
        {
            // RevertChanges walks the changed set, so it must run before the set is cleared;
            // clearing first would restore nothing.
            RevertChanges();
            _hshControlsWithChangedValue.Clear();
        }

        ///<summary>
        ///Temporarily stop recording any value change of these controls
        ///</summary>
        public void PauseListening()
        {
            _bListeningPaused = true;
        }

        ///<summary>
        ///Resumes recording any subsequent value change of these controls
        ///</summary>
        public void ResumeListening()
        {
            _bListeningPaused = false;
        }

        ///<summary>
        ///Saves the changes of these controls
        ///</summary>
        public void SaveChanges()
        {
            // Every registered control gets a new baseline, including values set while paused.
            foreach (Control ctl in new List<Control>(_hshControls.Keys))
            {
                SaveInitialControlText(ctl);
            }

            _hshControlsWithChangedValue.Clear();
        }

        /// <summary>
        /// Resets the values of the controls to what they were before the user
        /// edited the values
        /// </summary>
        private void RevertChanges()
        {
            foreach (var pair in _hshControlsWithChangedValue)
            {
                Control ctl = pair.Key;
                if (_hshControls.ContainsKey(ctl))
                {
                    // The handler is detached while the baseline is written back. Otherwise the
                    // write could reach ValueChangedOnControl and remove an entry from the
                    // dictionary being enumerated, which throws.
                    RemoveValueChangedHandler(ctl);
                    SetControlValue(ctl, _hshControls[ctl]);
                    AddValueChangedHandler(ctl);
                }
            }
        }

        private string GetControlValuePropertyName(Control ctl)
        {
            // The checks follow the same order as AddValueChangedHandler: Value if the type has
            // ValueChanged, CheckState if it has CheckStateChanged, Checked if it has
            // CheckedChanged, otherwise Text.
            if (this.GetValueChangedEvent(ctl) != null)
                return "Value";
            else if (this.GetCheckStateChangedEvent(ctl) != null)
                return "CheckState";
            else if (this.GetCheckedChangedEvent(ctl) != null)
                return "Checked";
            else
                return "Text";
        }

        private void SetControlValue(Control ctl, object value)
        {
            string pn = GetControlValuePropertyName(ctl);
            // Text exists on every Control, so the last fallback always resolves.
            ctl.GetType().GetProperty(pn).SetValue(ctl, value, null);
        }

        private object GetControlValue(Control ctl)
        {
            string pn = GetControlValuePropertyName(ctl);
            return ctl.GetType().GetProperty(pn).GetValue(ctl, null);
        }

        private void OnValueChanged(Control ctl)
        {
            if (ValueChanged != null)
                ValueChanged(ctl, EventArgs.Empty);
        }

        /// <summary>
        /// Remove all the registered controls
        /// </summary>
        public void Clear()
        {
            // Every handler is detached before the maps are emptied, so registered controls no
            // longer reference this object.
            foreach (var pair in _hshControls)
            {
                Control ctl = pair.Key;
                ctl.Disposed -= new EventHandler(Control_Disposing);
                RemoveValueChangedHandler(ctl);
            }

            _hshControls.Clear();
            _hshControlsWithChangedValue.Clear();
        }

        private EventInfo GetValueChangedEvent(Control ctl)
        {
            // the event class is referenced (passed) by a string
            return ctl.GetType().GetEvent("ValueChanged");
        }

        private EventInfo GetCheckStateChangedEvent(Control ctl)
        {
            // the event class is referenced (passed) by a string
            return ctl.GetType().GetEvent("CheckStateChanged");
        }

        private EventInfo GetCheckedChangedEvent(Control ctl)
        {
            // the event class is referenced (passed) by a string
            return ctl.GetType().GetEvent("CheckedChanged");
        }

        /// <summary>
        /// (Reflection) Add the ValueChanged event handler
        /// </summary>
        private void AddValueChangedHandler(Control ctl)
        {
            EventInfo eventInfo = this.GetValueChangedEvent(ctl);

            if (eventInfo != null)
            {
                // The delegate is bound by method name to this instance. Delegates with the same
                // target and method compare equal, so one created later in
                // RemoveValueChangedHandler detaches this one.
                Delegate handler = Delegate.CreateDelegate(typeof(EventHandler), this, Delegate_ControlValueChanged);
                eventInfo.AddEventHandler(ctl, handler);
                return;
            }

            eventInfo = this.GetCheckStateChangedEvent(ctl);

            if (eventInfo != null)
            {
                Delegate handler = Delegate.CreateDelegate(typeof(EventHandler), this, Delegate_ControlValueChanged);
                eventInfo.AddEventHandler(ctl, handler);
                return;
            }

            eventInfo = this.GetCheckedChangedEvent(ctl);

            if (eventInfo != null)
            {
                Delegate handler = Delegate.CreateDelegate(typeof(EventHandler), this, Delegate_ControlValueChanged);
                eventInfo.AddEventHandler(ctl, handler);
                return;
            }

            // Controls with none of the three events are watched through TextChanged, matching the
            // Text fallback for the value.
            ctl.TextChanged += new EventHandler(Control_ValueChanged);
        }

        /// <summary>
        /// (Reflection) Remove the ValueChanged event handler
        /// </summary>
        private void RemoveValueChangedHandler(Control ctl)
        {
            EventInfo eventInfo = this.GetValueChangedEvent(ctl);

            if (eventInfo != null)
            {
                Delegate handler = Delegate.CreateDelegate(typeof(EventHandler), this, Delegate_ControlValueChanged);
                eventInfo.RemoveEventHandler(ctl, handler);
                return;
            }

            eventInfo = this.GetCheckStateChangedEvent(ctl);

            if (eventInfo != null)
            {
                Delegate handler = Delegate.CreateDelegate(typeof(EventHandler), this, Delegate_ControlValueChanged);
                eventInfo.RemoveEventHandler(ctl, handler);
                return;
            }

            eventInfo = this.GetCheckedChangedEvent(ctl);

            if (eventInfo != null)
            {
                Delegate handler = Delegate.CreateDelegate(typeof(EventHandler), this, Delegate_ControlValueChanged);
                eventInfo.RemoveEventHandler(ctl, handler);
                return;
            }

            ctl.TextChanged -= new EventHandler(Control_ValueChanged);
        }

        private void SaveInitialControlText(Control ctl)
        {
            if (_hshControls.ContainsKey(ctl))
                _hshControls[ctl] = GetControlValue(ctl);
            else
                _hshControls.Add(ctl, GetControlValue(ctl));
        }

        #region Eventhandlers

        private void Control_Disposing(object sender, EventArgs e)
        {
            this.RemoveControl((Control)sender);
        }

        private void Control_ValueChanged(object sender, EventArgs e)
        {
            // While paused, changes are neither recorded nor raised, and the baseline stays as it
            // was.
            if (_bListeningPaused)
                return;

            this.ValueChangedOnControl((Control)sender);
        }

        #endregion Eventhandlers

        private void ValueChangedOnControl(Control ctl)
        {
            // The first notification marks the control without comparing values. A later one that
            // brings it back to the baseline unmarks it. Example: "a" typed to "ab" is marked;
            // deleting back to "a" compares equal and unmarks it.
            if (!_hshControlsWithChangedValue.ContainsKey(ctl))
                _hshControlsWithChangedValue.Add(ctl, null);
            else // if the value is back to the original, remove that control reference
            {
                object valOrg = _hshControls[ctl];
                object val = GetControlValue(ctl);

                if (object.Equals(valOrg, val))
                    _hshControlsWithChangedValue.Remove(ctl);
            }

            // Raised for every recorded notification, including one that returns to the baseline;
            // the sender is the control.
            OnValueChanged(ctl);
        }

        private void RemoveControl(Control ctl)
        {
            if (ctl == null)
                return;

            ctl.Disposed -= new EventHandler(Control_Disposing);
            RemoveValueChangedHandler(ctl);

            if (_hshControls.ContainsKey(ctl))
                _hshControls.Remove(ctl);

            if (_hshControlsWithChangedValue.ContainsKey(ctl))
                _hshControlsWithChangedValue.Remove(ctl);
        }

        /// <summary>
        /// Only Dispose() detaches handlers. The finalizer passes false and does nothing, and any
        /// exception from Clear is swallowed.
        /// </summary>
        private void Dispose(bool fromUser)
        {
            if (fromUser)
            {
                try
                {
                    Clear();
                    GC.SuppressFinalize(this);
                }
                catch { }
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            Dispose(true);
        }

        #endregion IDisposable Members

        ~ControlValueChangedStateSaver()
        {
            Dispose(false);
        }

    }
}
