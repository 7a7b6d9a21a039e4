/*
 * Edits texture groups, a caller-owned dictionary from group name to a list of scene
 * PolygonContainers, and lets the user move elements between the scene and the selected group. The
 * scene's PolygonContainers are collected in the constructor, and list box items are matched back
 * to them by element name. The combo box selection sets the current group, which the add and
 * remove buttons change in place, so the caller sees every edit without a return value.
 * UpdateLists redraws both list boxes after each change, showing on the left only elements that
 * belong to no group. Deleting a group also removes its texture mapping from the scene and queues
 * its elements in the shared queue.
 */
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Windows.Forms;
using CoreExtension.PrimitivesExtension;
using SceneControlExtension;
using SharpGL.SceneGraph.Core;


namespace PelvaTor.Forms
{
    public class CreateTextureGroupForm : Form
    {
        private readonly IEnumerable<PolygonContainer> _elements;
        private readonly Dictionary<string, List<PolygonContainer>> _textureGroups;
        /// <summary>
        /// The list of the selected group, the same object stored in _textureGroups; null until a
        /// group is selected and after the last group is deleted.
        /// </summary>
        private List<PolygonContainer> _currentTextureGroup;

        private readonly SceneControlExtension.SceneControlExtension _scene;
        private readonly ConcurrentQueue<SceneElement> _changedElements;

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.ListBox listBoxSceneElements;
        private System.Windows.Forms.ListBox listBoxTextureGroupElements;
        private System.Windows.Forms.Label labelSceneElements;
        private System.Windows.Forms.ComboBox comboBoxTextureGroups;
        private System.Windows.Forms.TextBox textBoxNewGroupName;
        private System.Windows.Forms.Label labelTextureGroup;
        private DevComponents.DotNetBar.StyleManager styleManager;
        private DevComponents.DotNetBar.ButtonX buttonXSortList;
        private DevComponents.DotNetBar.ButtonX buttonXAddToGroup;
        private DevComponents.DotNetBar.ButtonX buttonXRemoveFromGroup;
        private DevComponents.DotNetBar.ButtonX buttonXAddNewGroup;
        private DevComponents.DotNetBar.ButtonX buttonXContinue;
        private DevComponents.DotNetBar.ButtonX buttonXRemoveGroup;


        public CreateTextureGroupForm(SceneControlExtension.SceneControlExtension scene, Dictionary<string, List<PolygonContainer>> textureGroups, ConcurrentQueue<SceneElement> changeElements)
        {
            _scene = scene;
            _elements = _scene.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>();

            _textureGroups = textureGroups;
            _changedElements = changeElements;

            InitializeComponent();

            foreach (KeyValuePair<string, List<PolygonContainer>> textureGroup in _textureGroups)
            {
                comboBoxTextureGroups.Items.Add(textureGroup.Key);
                // Setting index 0 selects the first group, and the SelectedIndexChanged handler
                // then sets the current group and fills the lists.
                comboBoxTextureGroups.SelectedIndex = 0;
            }

            UpdateLists();
        }

        #region Methods
        private void buttonAddToGroup_Click(object sender, System.EventArgs e)
        {
            if (_currentTextureGroup == null) { return; }

            // Items are names, so each selected name is resolved against the scene elements, and
            // every element carrying that name is added.
            foreach (object listBoxItem in listBoxSceneElements.SelectedItems)
            {
                foreach (PolygonContainer element in _elements)
                {
                    if (listBoxItem.ToString() != element.Name) { continue; }
                    _currentTextureGroup.Add(element);
                }
            }

            UpdateLists();
        }

        private void UpdateLists()
        {
            listBoxTextureGroupElements.Items.Clear();
            listBoxSceneElements.Items.Clear();

            // Rebuilds from scratch: all scene names first, then one occurrence removed per
            // element of every group, so an element in any group is hidden from the scene list.
            foreach (PolygonContainer element in _elements)
            {
                listBoxSceneElements.Items.Add(element.Name);
            }

            foreach (var textureGroup in _textureGroups)
            {
                foreach (PolygonContainer element in textureGroup.Value)
                {
                    listBoxSceneElements.Items.Remove(element.Name);
                }
            }

            if (_currentTextureGroup == null) { return; }
            foreach (PolygonContainer element in _currentTextureGroup)
            {
                listBoxTextureGroupElements.Items.Add(element.Name);
            }
        }

        private void buttonRemoveFromGroup_Click(object sender, System.EventArgs e)
        {
            if (listBoxTextureGroupElements.Items.Count <= 0) { return; }
            if (listBoxTextureGroupElements.SelectedItem == null) { return; }

            string listBoxItem = listBoxTextureGroupElements.SelectedItem.ToString();

            if (_currentTextureGroup == null) { return; }
            // Removes from the current group every scene element whose name equals the selected
            // item.
            foreach (PolygonContainer element in _elements)
            {
                if (element.Name != listBoxItem) { continue; }
                _currentTextureGroup.Remove(element);
            }

            UpdateLists();
        }

        private void buttonAddNewGroup_Click(object sender, System.EventArgs e)
        {
            // Whitespace-only names are rejected, but the stored key keeps the untrimmed text; a
            // name already present is ignored.
            if (textBoxNewGroupName.Text.Trim() == string.Empty) { return; }
            if (_textureGroups.ContainsKey(textBoxNewGroupName.Text)) { return; }

            string key = textBoxNewGroupName.Text;
            List<PolygonContainer> value = new List<PolygonContainer>();
            _textureGroups.Add(key, value);

            _currentTextureGroup = value;
            comboBoxTextureGroups.Items.Add(key);
            // Selecting the new last entry raises SelectedIndexChanged, which looks the group up
            // by name and refreshes the lists.
            comboBoxTextureGroups.SelectedIndex = comboBoxTextureGroups.Items.Count - 1;
            textBoxNewGroupName.Text = "";
        }

        private void textBoxNewGroupName_MouseEnter(object sender, System.EventArgs e)
        {
            // Clears any text containing three dots when the pointer enters the box.
            if (textBoxNewGroupName.Text.Contains("..."))
            {
                textBoxNewGroupName.Text = "";
            }
        }

        private void comboBoxTextureGroups_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            string currentTextureGroupName = comboBoxTextureGroups.SelectedItem.ToString();

            foreach (KeyValuePair<string, List<PolygonContainer>> textureGroup in _textureGroups)
            {
                // If no key matches, the previous current group stays in place.
                if (textureGroup.Key != currentTextureGroupName) { continue; }
                _currentTextureGroup = textureGroup.Value;
                break;
            }

            UpdateLists();
        }
        #endregion

        #region Buttonclicks
        private void buttonContinue_Click(object sender, System.EventArgs e)
        {
            // No commit step is needed because every edit was already made on the shared
            // dictionary.
            Close();
        }

        private void buttonSortList_Click(object sender, System.EventArgs e)
        {
            // Once set, the list stays sorted, including items added by later UpdateLists calls.
            listBoxSceneElements.Sorted = true;
        }

        private void buttonRemoveGroup_Click(object sender, System.EventArgs e)
        {
            if (comboBoxTextureGroups.Items.Count <= 0) { return; }
            if (comboBoxTextureGroups.SelectedItem == null) { return; }

            string currentTextureGroupName = comboBoxTextureGroups.SelectedItem.ToString();
            _textureGroups.TryGetValue(currentTextureGroupName, out List<PolygonContainer> currentTextureGroup);

            // The group's elements are queued after its scene mapping is removed, so the caller
            // can process them.
            _scene.RemoveTextureMappingGroup(currentTextureGroup);

            if (currentTextureGroup != null)
            {
                foreach (var element in currentTextureGroup)
                {
                    _changedElements.Enqueue(element);
                }
            }

            _textureGroups.Remove(currentTextureGroupName);

            comboBoxTextureGroups.Items.Clear();

            // With no groups left, the combo text, the group list and the current group are reset
            // directly and the method returns.
            if (_textureGroups.Count <= 0)
            {
                comboBoxTextureGroups.Text = "";
                listBoxTextureGroupElements.Items.Clear();

                _currentTextureGroup = null;
                return;
            }

            foreach (KeyValuePair<string, List<PolygonContainer>> textureGroup in _textureGroups)
            {
                comboBoxTextureGroups.Items.Add(textureGroup.Key);
            }

            // Reselecting the first group lets the selection handler set the current group and
            // redraw both lists.
            comboBoxTextureGroups.SelectedIndex = 0;
        }
        #endregion

        #region Designer

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The scene list allows extended multi-selection, which the add button reads through
        /// SelectedItems; the group list is sorted and single-selection.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CreateTextureGroupForm));
            this.listBoxSceneElements = new System.Windows.Forms.ListBox();
            this.listBoxTextureGroupElements = new System.Windows.Forms.ListBox();
            this.labelSceneElements = new System.Windows.Forms.Label();
            this.comboBoxTextureGroups = new System.Windows.Forms.ComboBox();
            this.textBoxNewGroupName = new System.Windows.Forms.TextBox();
            this.labelTextureGroup = new System.Windows.Forms.Label();
            this.styleManager = new DevComponents.DotNetBar.StyleManager(this.components);
            this.buttonXSortList = new DevComponents.DotNetBar.ButtonX();
            this.buttonXAddToGroup = new DevComponents.DotNetBar.ButtonX();
            this.buttonXRemoveFromGroup = new DevComponents.DotNetBar.ButtonX();
            this.buttonXAddNewGroup = new DevComponents.DotNetBar.ButtonX();
            this.buttonXContinue = new DevComponents.DotNetBar.ButtonX();
            this.buttonXRemoveGroup = new DevComponents.DotNetBar.ButtonX();
            this.SuspendLayout();
            // 
            // listBoxSceneElements
            // 
            this.listBoxSceneElements.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.listBoxSceneElements.FormattingEnabled = true;
            resources.ApplyResources(this.listBoxSceneElements, "listBoxSceneElements");
            this.listBoxSceneElements.Name = "listBoxSceneElements";
            this.listBoxSceneElements.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            this.listBoxSceneElements.TabStop = false;
            // 
            // listBoxTextureGroupElements
            // 
            this.listBoxTextureGroupElements.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.listBoxTextureGroupElements.FormattingEnabled = true;
            resources.ApplyResources(this.listBoxTextureGroupElements, "listBoxTextureGroupElements");
            this.listBoxTextureGroupElements.Name = "listBoxTextureGroupElements";
            this.listBoxTextureGroupElements.Sorted = true;
            this.listBoxTextureGroupElements.TabStop = false;
            // 
            // labelSceneElements
            // 
            resources.ApplyResources(this.labelSceneElements, "labelSceneElements");
            this.labelSceneElements.Name = "labelSceneElements";
            // 
            // comboBoxTextureGroups
            // 
            this.comboBoxTextureGroups.FormattingEnabled = true;
            resources.ApplyResources(this.comboBoxTextureGroups, "comboBoxTextureGroups");
            this.comboBoxTextureGroups.Name = "comboBoxTextureGroups";
            this.comboBoxTextureGroups.SelectedIndexChanged += new System.EventHandler(this.comboBoxTextureGroups_SelectedIndexChanged);
            // 
            // textBoxNewGroupName
            // 
            resources.ApplyResources(this.textBoxNewGroupName, "textBoxNewGroupName");
            this.textBoxNewGroupName.Name = "textBoxNewGroupName";
            this.textBoxNewGroupName.MouseEnter += new System.EventHandler(this.textBoxNewGroupName_MouseEnter);
            // 
            // labelTextureGroup
            // 
            resources.ApplyResources(this.labelTextureGroup, "labelTextureGroup");
            this.labelTextureGroup.Name = "labelTextureGroup";
            // 
            // styleManager
            // 
            this.styleManager.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro;
            this.styleManager.MetroColorParameters = new DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.FromArgb(213, 229, 243), System.Drawing.Color.FromArgb(21, 66, 139));
            // 
            // buttonXSortList
            // 
            this.buttonXSortList.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonXSortList.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonXSortList, "buttonXSortList");
            this.buttonXSortList.Name = "buttonXSortList";
            this.buttonXSortList.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonXSortList.Click += new System.EventHandler(this.buttonSortList_Click);
            // 
            // buttonXAddToGroup
            // 
            this.buttonXAddToGroup.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonXAddToGroup.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonXAddToGroup, "buttonXAddToGroup");
            this.buttonXAddToGroup.Name = "buttonXAddToGroup";
            this.buttonXAddToGroup.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonXAddToGroup.TabStop = false;
            this.buttonXAddToGroup.Click += new System.EventHandler(this.buttonAddToGroup_Click);
            // 
            // buttonXRemoveFromGroup
            // 
            this.buttonXRemoveFromGroup.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonXRemoveFromGroup.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonXRemoveFromGroup, "buttonXRemoveFromGroup");
            this.buttonXRemoveFromGroup.Name = "buttonXRemoveFromGroup";
            this.buttonXRemoveFromGroup.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonXRemoveFromGroup.TabStop = false;
            this.buttonXRemoveFromGroup.Click += new System.EventHandler(this.buttonRemoveFromGroup_Click);
            // 
            // buttonXAddNewGroup
            // 
            this.buttonXAddNewGroup.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonXAddNewGroup.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonXAddNewGroup, "buttonXAddNewGroup");
            this.buttonXAddNewGroup.Name = "buttonXAddNewGroup";
            this.buttonXAddNewGroup.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonXAddNewGroup.Click += new System.EventHandler(this.buttonAddNewGroup_Click);
            // 
            // buttonXContinue
            // 
            this.buttonXContinue.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonXContinue.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonXContinue, "buttonXContinue");
            this.buttonXContinue.Name = "buttonXContinue";
            this.buttonXContinue.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonXContinue.Click += new System.EventHandler(this.buttonContinue_Click);
            // 
            // buttonXRemoveGroup
            // 
            this.buttonXRemoveGroup.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonXRemoveGroup.BackColor = System.Drawing.Color.Tomato;
            this.buttonXRemoveGroup.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat;
            resources.ApplyResources(this.buttonXRemoveGroup, "buttonXRemoveGroup");
            this.buttonXRemoveGroup.Name = "buttonXRemoveGroup";
            this.buttonXRemoveGroup.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonXRemoveGroup.Click += new System.EventHandler(this.buttonRemoveGroup_Click);
            // 
            // CreateTextureGroupForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.Controls.Add(this.buttonXRemoveGroup);
            this.Controls.Add(this.buttonXContinue);
            this.Controls.Add(this.buttonXAddNewGroup);
            this.Controls.Add(this.buttonXRemoveFromGroup);
            this.Controls.Add(this.buttonXAddToGroup);
            this.Controls.Add(this.buttonXSortList);
            this.Controls.Add(this.labelTextureGroup);
            this.Controls.Add(this.textBoxNewGroupName);
            this.Controls.Add(this.comboBoxTextureGroups);
            this.Controls.Add(this.labelSceneElements);
            this.Controls.Add(this.listBoxTextureGroupElements);
            this.Controls.Add(this.listBoxSceneElements);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Name = "CreateTextureGroupForm";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}
