using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Security.Permissions;
using System.Drawing.Design;


#region ProjectNamespace
using devDept.Eyeshot;
#endregion


namespace DesignSurfaceExt
{
    #region IDesignSurfaceExt
    /// <summary>
    /// Contract for a design surface that builds and hosts the designed controls. The root
    /// component has to exist before anything else, since CreateRootComponent creates nothing when
    /// one is already present. The designer host, the undo engine and the view are all reached
    /// through this surface, and the view can be missing at any time, so callers cannot cache it.
    /// </summary>
    public interface IDesignSurfaceExt
    {
        // Summary:
        //     Creates the root component with the provided type and size. If there is a root
        //     component in the design already no new component will be created.
        //
        // Returns:
        //     The root component or null, if an error occured.
        IComponent CreateRootComponent(Type controlType, Size controlSize);

        // Summary:
        //     Adds a component to the design and fires the indicated events
        //
        // Returns:
        //     The control.
        Control CreateControl(Type controlType, Size controlSize, Point controlLocation);

        // Summary:
        //     Provides a pre-initialized UndoEngine instance for arbitrary use
        //     in support of property change tracking, undo, and redo operations.
        //     WARNING: Modifying state on this UndoEngineExt instance will significantly
        //     impact the behavior of current and future property change
        //     tracking, undo, and redo.  Please use caution when accessing this
        //     service.  An example scenario is a modal dialog having a
        //     IDesigner.ActionLists associated with it and
        //     desiring to participate in property change tracking, undo, and
        //     redo.  In such a scenario, the consumer would:
        //     UndoEngineExt undoEngineExt = (UndoEngineExt)GetService(typeof(UndoEngineExt));
        //     UndoEngineExt.Enabled = false;
        //     UndoEngineExt.Enabled = true;
        //     Returns:
        //     The undo engine.
        UndoEngineExt GetUndoEngineExt();

        // Summary:
        //     Retrieves an instance of I designer host.
        //
        // Returns:
        //     An IDesignerHost for the component being designed.
        IDesignerHost GetIDesignerHost();

        // Summary:
        //     Retrieves an instance of the view for the component being designed.
        //
        // Returns:
        //     An instance of View or derived, or null, if the view is not yet created or is no longer accessible.
        Control GetView();
    }
    #endregion

}
