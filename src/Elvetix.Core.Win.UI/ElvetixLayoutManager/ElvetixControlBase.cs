using System;
using System.Drawing;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    /// <summary>
    /// A control of a screen that the layout manager places, sizes, shows and hides, and that the
    /// screen designer lets the user pick and move.
    /// </summary>
    public abstract class ElvetixControlBase : IElvetixControl
    {
        private bool _bVisible = true;

        protected ElvetixControlBase(ElvetixControlID id)
        {
            if (id == null)
            {
                throw new ArgumentNullException("id");
            }
            ID = id;
            FriendlyName = id.ToString();
            CanSetVisibility = true;
            CanSizeHorizontally = true;
            CanSizeVertically = true;
        }

        public ElvetixControlLayoutProperties Properties { get; set; }
        public ElvetixControlID ID { get; private set; }
        public string FriendlyName { get; set; }
        public bool CanSetVisibility { get; set; }
        public bool CanSizeVertically { get; set; }
        public bool CanSizeHorizontally { get; set; }

        public bool IsVisible
        {
            get { return _bVisible; }
            set
            {
                _bVisible = value;
                if (BaseControl != null)
                {
                    BaseControl.Visible = value;
                }
            }
        }

        /// <summary>
        /// The control on screen; null while a control registered by type has no instance.
        /// </summary>
        public abstract Control BaseControl { get; }

        /// <summary>
        /// Creates the control when it is registered by type and has no instance yet.
        /// </summary>
        public virtual void InstantiateDefaultInstance()
        {
        }

        public ElvetixControlLayoutProperties CaptureProperties()
        {
            Control control = BaseControl;
            if (control == null)
            {
                return null;
            }

            var properties = new ElvetixControlLayoutProperties();
            ElvetixControlContainer container = ElvetixLayoutManager.Containers.FindControlContainer(control.Parent);
            properties.ParentID = container != null ? container.ID : ElvetixControlContainerID.None;
            properties.Location = control.Location;
            properties.Size = control.Size;
            properties.Anchor = control.Anchor;
            properties.Visible = _bVisible;
            properties.TabIndex = control.TabIndex;
            properties.TabStop = control.TabStop;
            properties.ZOrder = control.Parent != null ? control.Parent.Controls.GetChildIndex(control) : 0;
            return properties;
        }

        public void ApplyProperties()
        {
            if (Properties != null)
            {
                ApplyProperties(Properties);
            }
        }

        public void ApplyProperties(ElvetixControlLayoutProperties properties)
        {
            Properties = properties;
            Control control = BaseControl;
            if (control == null || properties == null)
            {
                return;
            }

            if (properties.ParentID != ElvetixControlContainerID.None && ElvetixLayoutManager.Containers.Contains(properties.ParentID))
            {
                ChangeParent(ElvetixLayoutManager.Containers[properties.ParentID]);
            }
            control.Location = properties.Location;
            control.Size = new Size(CanSizeHorizontally ? properties.Size.Width : control.Width, CanSizeVertically ? properties.Size.Height : control.Height);
            control.Anchor = properties.Anchor;
            control.TabIndex = properties.TabIndex;
            control.TabStop = properties.TabStop;
            if (CanSetVisibility)
            {
                IsVisible = properties.Visible;
            }
            if (control.Parent != null)
            {
                control.Parent.Controls.SetChildIndex(control, Math.Min(properties.ZOrder, control.Parent.Controls.Count - 1));
            }
        }

        /// <summary>
        /// Moves the control into the given container, keeping its location inside it.
        /// </summary>
        public void ChangeParent(ElvetixControlContainer container)
        {
            Control control = BaseControl;
            if (control == null || container == null || container.Control == null || control.Parent == container.Control)
            {
                return;
            }
            Point location = control.Location;
            container.Control.Controls.Add(control);
            control.Location = new Point(Math.Max(0, Math.Min(location.X, container.Control.ClientSize.Width - control.Width)),
                Math.Max(0, Math.Min(location.Y, container.Control.ClientSize.Height - control.Height)));
        }

        /// <summary>
        /// Lets the user pick, move and bring forward the control in the screen designer.
        /// </summary>
        public void Unlock()
        {
            ElvetixLayoutManager.PickControl.WireControl(this);
            if (BaseControl != null && !BaseControl.Visible)
            {
                // Hidden controls are shown while the designer runs so that they can be picked.
                BaseControl.Visible = true;
            }
        }

        public void Lock()
        {
            ElvetixLayoutManager.PickControl.UnwireControl(this);
            if (BaseControl != null)
            {
                BaseControl.Visible = _bVisible;
            }
        }

        public override string ToString()
        {
            return FriendlyName;
        }
    }

    /// <summary>
    /// A layout control around a given control, or around a control type that is created when a
    /// layout (or the screen designer) asks for it.
    /// </summary>
    public class ElvetixControl : ElvetixControlBase
    {
        private Control _control;
        private readonly Type _controlType;

        public ElvetixControl(Control control, ElvetixControlID id)
            : base(id)
        {
            _control = control;
        }

        public ElvetixControl(Type controlType, ElvetixControlID id)
            : base(id)
        {
            _controlType = controlType;
        }

        public override Control BaseControl
        {
            get { return _control; }
        }

        /// <summary>
        /// True for a control registered by type, whose instance a layout can add and remove.
        /// </summary>
        public bool IsOptional
        {
            get { return _controlType != null; }
        }

        public override void InstantiateDefaultInstance()
        {
            if (_control != null || _controlType == null)
            {
                return;
            }

            ElvetixControlContainerID parentID = Properties != null ? Properties.ParentID : ElvetixControlContainerID.None;
            if (parentID == ElvetixControlContainerID.None)
            {
                ElvetixControlInfoAttribute info = ID.Info;
                parentID = info != null && info.ContainerID != ElvetixControlContainerID.None ? info.ContainerID : ElvetixControlContainerID.Main;
            }

            _control = (Control)Activator.CreateInstance(_controlType);
            if (ElvetixLayoutManager.Containers.Contains(parentID))
            {
                ElvetixLayoutManager.Containers[parentID].Control.Controls.Add(_control);
                _control.BringToFront();
            }
            ApplyProperties();
        }

        /// <summary>
        /// Takes the instance of a control registered by type off the screen and disposes it.
        /// </summary>
        public void RemoveInstance()
        {
            if (_controlType == null || _control == null)
            {
                return;
            }
            Control control = _control;
            _control = null;
            ElvetixLayoutManager.PickControl.UnwireControl(this, control);
            control.Parent = null;
            control.Dispose();
        }
    }
}
