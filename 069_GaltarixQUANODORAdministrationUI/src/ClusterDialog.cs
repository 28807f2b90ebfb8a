/*
 * Manages the nodes of a server cluster through a configuration proxy that the constructor opens
 * from the login credentials. Adding a node, removing a node and promoting a node to master are
 * each sent to the proxy and followed by a full reload of the node list. Each reload replaces
 * m_ListNodes and rebuilds the list view, so list view indices match list positions. Reloads and
 * selection changes recompute which buttons are enabled from the selection and the master state.
 * On closing, the node list is read once more: a missing or unreachable master asks the user to
 * confirm, and the connection is closed only when the close goes ahead.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.AdministrationUI
{
	public class ClusterDialog : Form
	{
		#region enums
		/// <summary>
		/// Result of CheckMasterNode: ready when the master reports Ready, error when it reports
		/// any other status, undefined when no node is master.
		/// </summary>
		enum eMasterState
		{
			ready = 1,
			error=2,
			undefined=3
		}
		#endregion

		#region Variables

		QUANODORConfigProxy m_Proxy;
		/// <summary>
		/// Kept for the add-node dialog and to copy the login identity into newly added nodes.
		/// </summary>
		LoginCredentials m_Credentials;
		/// <summary>
		/// Nodes from the last reload, in the order shown in list_Nodes; handlers index it directly
		/// with list view indices.
		/// </summary>
		List<ClusterNode> m_ListNodes;
		#endregion

		#region Designer variables
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Button button_AddNodeToCluster;
		private System.Windows.Forms.Button button_RemoveNodeFromCluster;
		private System.Windows.Forms.Button button_UseAsMaster;
		private System.Windows.Forms.Button button_Close;
		private System.Windows.Forms.Button button_Help;
		private System.Windows.Forms.GroupBox groupBox_ClusterNodes;
		private System.Windows.Forms.Button button_Refresh;
		private System.Windows.Forms.ImageList ilCluster;
		private System.Windows.Forms.ListView list_Nodes;
		#endregion

		#region Construction
		public ClusterDialog(LoginCredentials credentials)
		{
			InitializeComponent();
			m_Credentials = credentials;
			// Connection and first load share one try, so a failure shows an error and the dialog
			// still opens, with an empty list.
			try
			{
				SetupConfigProxy(credentials);
				RefreshNodeListAndEnableDisableControls();
			}
			catch (Exception ex)
			{
				ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
			}
		}
		#endregion

		private void CloseQuanodorConnection()
		{
			// Covers a connection that failed in the constructor and left m_Proxy null.
			if (m_Proxy != null)
			{
				m_Proxy.CloseProxy();
			}
		}

		/// <summary>
		/// Sets up the QUANODOR configuration proxy.
		/// </summary>
		/// <param name="credentials">The credentials.</param>
		private void SetupConfigProxy(LoginCredentials credentials)
		{
            m_Proxy = ConnectionHelper.Connect(
				credentials.ServerName, credentials.InstanceName, credentials.ServerPort,
				credentials.IsSingleSignOn, credentials.Domain, credentials.Username, credentials.GetPassword(), true);
		}

		/// <summary>
		/// Reads the nodes from the proxy and stores them in m_ListNodes before the button methods
		/// run, because ManageSetToMasterButtonDisplaying checks the master state from that field.
		/// </summary>
		private void RefreshNodeListAndEnableDisableControls(List<ClusterNode> nodes)
		{
			ListViewItem item = null;
			nodes = m_Proxy.GetClusterNodes();
			m_ListNodes = nodes;
			// Clearing the items also clears the selection, so after every reload both the remove
			// and use-as-master buttons end up disabled.
			this.list_Nodes.Items.Clear();

			for (int i = 0; i < nodes.Count; i++)
			{
				item = BuildStrNode(nodes[i]);
				if (nodes[i].ClusterNodeStatus == eClusterNodeStatus.Error)
				{
					// Icons are looked up by key in ilCluster: nodes in error get link_error.png,
					// every other status gets link.png.
					item.StateImageIndex = this.ilCluster.Images.IndexOfKey("link_error.png");
				}
				else
				{
					item.StateImageIndex = this.ilCluster.Images.IndexOfKey("link.png");
				}

				this.list_Nodes.Items.Add(item);
			}
			ManageRemoveButtonDisplaying();
			ManageSetToMasterButtonDisplaying();

			this.Refresh();
		}

		private void RefreshNodeListAndEnableDisableControls()
		{
			List<ClusterNode> nodes = m_Proxy.GetClusterNodes();
			RefreshNodeListAndEnableDisableControls(nodes);
		}

		/// <summary>
		/// Is master defined
		/// </summary>
		/// <param name="nodes">Cluster nodes</param>
		private eMasterState CheckMasterNode(List<ClusterNode> nodes)
		{
			// Returns at the first master found, so if several nodes are master only the first in
			// list order decides the state.
			foreach (ClusterNode node in nodes)
			{
				if (node.IsMaster())
				{
					if (node.ClusterNodeStatus == eClusterNodeStatus.Ready)
					{
						return eMasterState.ready;
					}
					else
					{
						return eMasterState.error;
					}
				}
			}
			return eMasterState.undefined;
		}

		private void DoRefresh()
		{
			try
			{
				this.Cursor = Cursors.WaitCursor;
				RefreshNodeListAndEnableDisableControls();
			}
			catch (Exception ex)
			{
				ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
			}
			finally
			{
				// Resets to the default cursor; button_Refresh_Click then restores the cursor it
				// saved.
				this.Cursor = Cursors.Default;
			}
		}
		#region Event handlers
		private void button_Help_Click(object sender, EventArgs e)
		{
			Help();
		}

		private void button_AddNodeToCluster_Click(object sender, EventArgs e)
		{
			try
			{
				// The first node added to an empty list is added as master; once any node is
				// listed, new nodes are not.
				bool isMasterNode = true;
				// Clearing the selection raises SelectedIndexChanged, which disables the
				// selection-based buttons while the add dialog is open.
				this.list_Nodes.SelectedItems.Clear();
				if ((list_Nodes.Items != null) && (list_Nodes.Items.Count > 0))
				{
					isMasterNode = false;
				}

				
				AddNodeToClusterDialog anDlg = new AddNodeToClusterDialog(m_Credentials, isMasterNode);
				DialogResult addNodeResult = anDlg.ShowDialog();
				if (addNodeResult == DialogResult.OK)
				{
					ClusterNode node = anDlg.ClusterNode;
					node.UseSingleSignOn = m_Credentials.IsSingleSignOn;
					string pwd = m_Credentials.GetPassword();
					byte[] bytPwd = Encrypter.GetEncryptableByteArrayFromString(ref pwd);
					// With single sign-on the domain account goes into the node's login fields;
					// otherwise the user name and password go into its configuration-user fields.
					if (m_Credentials.IsSingleSignOn)
					{
						node.Domain = m_Credentials.Domain;
						node.UserName = m_Credentials.Username;
						node.Password = bytPwd;
					}
					else
					{
						node.ConfigUserName = m_Credentials.Username;
						node.ConfigUserPassword = bytPwd;
					}
					
					m_Proxy.AddNewNode(node);
					// Reload so the new node shows with its state icon.
					RefreshNodeListAndEnableDisableControls();
				}
			}
			catch (FaultException<ServerExceptions> srvEx)
			{
				string strMsg = string.Empty;
				if (srvEx.Detail.m_ExceptionType == eExceptionType.fatal)
				{
					// Fatal endpoint and access-denied faults get specific messages; a fatal fault
					// of any other class keeps the empty message.
					switch (srvEx.Detail.m_ExceptionClass)
					{
						case eExceptionClass.EndpointNotFoundException:
							strMsg = String.Format(MainAdministrationDialog_lng.ErrorAddNodeEndpointNotFoundException, m_Credentials.ServerName, m_Credentials.ServerPort);
							break;
						case eExceptionClass.SecurityAccessDeniedException:
							strMsg = MainAdministrationDialog_lng.ErrorAddNodeAccessDenied;
							break;
						case eExceptionClass.Unknown:
							strMsg = srvEx.Message;
							break;
					}
				}
				else
				{
					strMsg = srvEx.Message;
				}
				ErrorDialog.ShowErrorEx(srvEx, MainAdministrationDialog_lng.QUANODOR_Administration, strMsg);
			}
			catch (Exception ex)
			{
				ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
			}

		}

		private void button_UseAsMaster_Click(object sender, EventArgs e)
		{
			try
			{
				this.Cursor = Cursors.WaitCursor;
				// Acts only with exactly one selected node; any other selection does nothing.
				if (list_Nodes.SelectedItems.Count == 1)
				{

					// Nodes in error are counted from a fresh read from the server, while the node
					// to promote is taken from m_ListNodes by its list position.
					List<ClusterNode> nodes = m_Proxy.GetClusterNodes();
					List<ClusterNode> nodesTmp = nodes.FindAll(delegate(ClusterNode usedNode)
					{
						return usedNode.ClusterNodeStatus == eClusterNodeStatus.Error;
					});


					ClusterNode newMasterNode = m_ListNodes[list_Nodes.SelectedItems[0].Index];

					if (nodesTmp.Count > 0)
					{
						DialogResult dlgResult = MessageBox.Show(MainAdministrationDialog_lng.DeleteNonReachableNodesWhenSettingMaster, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Warning);
						// Answering No leaves the master unchanged; the finally block still resets
						// the cursor.
						if (dlgResult == DialogResult.No)
						{
							return;
						}
					}

					

					m_Proxy.SetMasterNode(newMasterNode.NodeIdentifier);
					
					RefreshNodeListAndEnableDisableControls();
				}
			}
			catch (Exception ex)
			{
				ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		private void button_Close_Click(object sender, EventArgs e)
		{
			try
			{
				DialogResult = DialogResult.OK;
			}
			catch (Exception ex)
			{
				DialogResult = DialogResult.Abort;
				ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
			}
			finally
			{
				// Close raises FormClosing, which can still cancel the close.
				Close();
			}
		}

		private void button_RemoveNodeFromCluster_Click(object sender, EventArgs e)
		{
			try
			{
				this.Cursor = Cursors.WaitCursor;
				DialogResult result = MessageBox.Show(MainAdministrationDialog_lng.AskConfirmationRemoveNodeFromCluster, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (result == DialogResult.Yes)
				{
					// Each selected node is deleted with its own call; the bounds check skips
					// indices outside m_ListNodes, and the list is reloaded once afterwards.
					foreach (int i in list_Nodes.SelectedIndices)
					{
						if ((i >= 0) && (i < m_ListNodes.Count))
						{
							ClusterNode node = m_ListNodes[i];
							m_Proxy.DeleteNode(node.NodeIdentifier);
						}
					}
					RefreshNodeListAndEnableDisableControls();
				}
			}
			catch (Exception ex)
			{
				ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		private void button_Refresh_Click(object sender, EventArgs e)
		{
			// The cursor is saved here because DoRefresh resets it to Default in its finally
			// block; restoring it here brings back the cursor from before the click.
			Cursor currentCursor = this.Cursor;
			this.Cursor = Cursors.WaitCursor;
			try
			{
				DoRefresh();
			}
			finally
			{
				this.Cursor = currentCursor;
			}
		}
		#endregion

		/// <summary>
		/// Rebuild the list item
		/// </summary>
		private ListViewItem BuildStrNode(ClusterNode node)
		{
			string str = string.Empty;
			if (node != null)
			{
				// For example, server "node1" on port 8080 as master gives "node1:8080" followed
				// by the localized master text in parentheses.
				str = node.ServerName + ":" + node.Port;
				if (node.IsMaster())
				{
					str = str + " (" + MainAdministrationDialog_lng.Master + ")";
				}
				else
				{
					str = str + " (" + MainAdministrationDialog_lng.Slave + ")";
				}
			}
			ListViewItem item = new ListViewItem(str);
			item.Name = str;
			return item;
		}

		/// <summary>
		/// parse the ListItem to rebuild a ClusterNode object
		/// </summary>
		private ClusterNode ParseStrNode(string strNode)
		{
			ClusterNode result = new ClusterNode();
			// The text must contain ':' followed by an integer; without ':' the index access
			// throws, and a non-numeric port makes int.Parse throw.
			string[] values = strNode.Split(':');
			result.ServerName = values[0];
			result.Port = int.Parse(values[1]);
			return result;
		}

		private void list_Nodes_SelectedIndexChanged(object sender, EventArgs e)
		{
			ManageRemoveButtonDisplaying();
			ManageSetToMasterButtonDisplaying();
		}

		/// <summary>
		/// Only display the "Remove button" if there is 1 item selected
		/// </summary>
		private void ManageRemoveButtonDisplaying()
		{
			// Enabled only for exactly one selected item.
			this.button_RemoveNodeFromCluster.Enabled = (this.list_Nodes.SelectedItems.Count == 1);
		}

		/// <summary>
		/// Only display the "Use as master" button if an item is selected and no running master exists
		/// </summary>
		private void ManageSetToMasterButtonDisplaying()
		{
			eMasterState bMasterState = CheckMasterNode(m_ListNodes);

			// For example, with one node selected and the master reporting an error, the button is
			// enabled; with a Ready master, it stays disabled.
			this.button_UseAsMaster.Enabled = this.list_Nodes.SelectedItems.Count > 0 && bMasterState != eMasterState.ready;
		}

		private void ClusterDialog_FormClosing(object sender, FormClosingEventArgs e)
		{
            List<ClusterNode> listNodes = null;
			eMasterState masterState = eMasterState.error;
			try
			{
				// The node list is read afresh, so the check sees the server's current state
				// rather than the last reload.
				listNodes = m_Proxy.GetClusterNodes();
			}
			catch(Exception ex)
			{
				ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, MainAdministrationDialog_lng.FailedToConnectToLoadBalancer);
				// If the node list cannot be read, the error is shown and the close goes ahead
				// without the master check.
				return;
			}
			masterState = CheckMasterNode(listNodes);
			switch (masterState)
			{
				case eMasterState.error:
					// OK closes the dialog anyway; Cancel keeps it open.
					DialogResult res = MessageBox.Show(MainAdministrationDialog_lng.MasterNotReachable, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation);
					if (res != DialogResult.OK)
					{
						e.Cancel = true;
					}
					break;
				case eMasterState.undefined:
					res = MessageBox.Show(MainAdministrationDialog_lng.NoMasterDefined, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation);
					if (res != DialogResult.OK)
					{
						e.Cancel = true;
					}
					break;
				case eMasterState.ready:
					break;
			}
			// A cancelled close keeps the dialog open, and the connection with it.
			if (!e.Cancel)
				CloseQuanodorConnection();
		}

		private void ClusterDialog_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Help();
		}

		private void Help()
		{
			try
			{
				
				// Any failure to show help is reported in the error dialog instead of being
				// thrown.
				HelpAccessor.ShowWebHelp(7300, this.Text);
			}
			catch (Exception ex)
			{
				ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
			}
		}

		protected override void Dispose(bool disposing)
		{
			// Releases the container, and with it the image list created in InitializeComponent.
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			ComponentResourceManager resources = new ComponentResourceManager(typeof(ClusterDialog));
			this.button_AddNodeToCluster = new System.Windows.Forms.Button();
			this.button_RemoveNodeFromCluster = new System.Windows.Forms.Button();
			this.button_UseAsMaster = new System.Windows.Forms.Button();
			this.button_Close = new System.Windows.Forms.Button();
			this.button_Help = new System.Windows.Forms.Button();
			this.groupBox_ClusterNodes = new System.Windows.Forms.GroupBox();
			this.list_Nodes = new System.Windows.Forms.ListView();
			this.ilCluster = new System.Windows.Forms.ImageList(this.components);
			this.button_Refresh = new System.Windows.Forms.Button();
			this.groupBox_ClusterNodes.SuspendLayout();
			this.SuspendLayout();
			// 
			// button_AddNodeToCluster
			// 
			this.button_AddNodeToCluster.Image = Properties.Resources.New_16_256;
			resources.ApplyResources(this.button_AddNodeToCluster, "button_AddNodeToCluster");
			this.button_AddNodeToCluster.Name = "button_AddNodeToCluster";
			this.button_AddNodeToCluster.UseVisualStyleBackColor = true;
			this.button_AddNodeToCluster.Click += new System.EventHandler(this.button_AddNodeToCluster_Click);
			// 
			// button_RemoveNodeFromCluster
			// 
			this.button_RemoveNodeFromCluster.Image = Properties.Resources.Delete_256_16;
			resources.ApplyResources(this.button_RemoveNodeFromCluster, "button_RemoveNodeFromCluster");
			this.button_RemoveNodeFromCluster.Name = "button_RemoveNodeFromCluster";
			this.button_RemoveNodeFromCluster.UseVisualStyleBackColor = true;
			this.button_RemoveNodeFromCluster.Click += new System.EventHandler(this.button_RemoveNodeFromCluster_Click);
			// 
			// button_UseAsMaster
			// 
			resources.ApplyResources(this.button_UseAsMaster, "button_UseAsMaster");
			this.button_UseAsMaster.Name = "button_UseAsMaster";
			this.button_UseAsMaster.UseVisualStyleBackColor = true;
			this.button_UseAsMaster.Click += new System.EventHandler(this.button_UseAsMaster_Click);
			// 
			// button_Close
			// 
			resources.ApplyResources(this.button_Close, "button_Close");
			this.button_Close.Name = "button_Close";
			this.button_Close.UseVisualStyleBackColor = true;
			this.button_Close.Click += new System.EventHandler(this.button_Close_Click);
			// 
			// button_Help
			// 
			this.button_Help.Image = Properties.Resources.Help_16_256;
			resources.ApplyResources(this.button_Help, "button_Help");
			this.button_Help.Name = "button_Help";
			this.button_Help.UseVisualStyleBackColor = true;
			this.button_Help.Click += new System.EventHandler(this.button_Help_Click);
			// 
			// groupBox_ClusterNodes
			// 
			this.groupBox_ClusterNodes.Controls.Add(this.list_Nodes);
			this.groupBox_ClusterNodes.Controls.Add(this.button_Refresh);
			this.groupBox_ClusterNodes.Controls.Add(this.button_AddNodeToCluster);
			this.groupBox_ClusterNodes.Controls.Add(this.button_RemoveNodeFromCluster);
			this.groupBox_ClusterNodes.Controls.Add(this.button_UseAsMaster);
			resources.ApplyResources(this.groupBox_ClusterNodes, "groupBox_ClusterNodes");
			this.groupBox_ClusterNodes.Name = "groupBox_ClusterNodes";
			this.groupBox_ClusterNodes.TabStop = false;
			// 
			// list_Nodes
			// 
			this.list_Nodes.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
			this.list_Nodes.Activation = System.Windows.Forms.ItemActivation.OneClick;
			resources.ApplyResources(this.list_Nodes, "list_Nodes");
			this.list_Nodes.Name = "list_Nodes";
			this.list_Nodes.ShowGroups = false;
			this.list_Nodes.ShowItemToolTips = true;
			this.list_Nodes.StateImageList = this.ilCluster;
			this.list_Nodes.UseCompatibleStateImageBehavior = false;
			this.list_Nodes.View = System.Windows.Forms.View.List;
			this.list_Nodes.SelectedIndexChanged += new System.EventHandler(this.list_Nodes_SelectedIndexChanged);
			// 
			// ilCluster
			// 
			this.ilCluster.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilCluster.ImageStream")));
			this.ilCluster.TransparentColor = System.Drawing.Color.Transparent;
			this.ilCluster.Images.SetKeyName(0, "Problem.ico");
			this.ilCluster.Images.SetKeyName(1, "Icon_Available.png");
			this.ilCluster.Images.SetKeyName(2, "Check_256_16_green.ico");
			this.ilCluster.Images.SetKeyName(3, "warning 32x32.png");
			this.ilCluster.Images.SetKeyName(4, "exclamation.png");
			this.ilCluster.Images.SetKeyName(5, "link.png");
			this.ilCluster.Images.SetKeyName(6, "link_break.png");
			this.ilCluster.Images.SetKeyName(7, "link_delete.png");
			this.ilCluster.Images.SetKeyName(8, "link_error.png");
			// 
			// button_Refresh
			// 
			resources.ApplyResources(this.button_Refresh, "button_Refresh");
			this.button_Refresh.Name = "button_Refresh";
			this.button_Refresh.UseVisualStyleBackColor = true;
			this.button_Refresh.Click += new System.EventHandler(this.button_Refresh_Click);
			// 
			// ClusterDialog
			// 
			this.AcceptButton = this.button_Close;
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
			resources.ApplyResources(this, "$this");
			this.Controls.Add(this.groupBox_ClusterNodes);
			this.Controls.Add(this.button_Help);
			this.Controls.Add(this.button_Close);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.KeyPreview = true;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "ClusterDialog";
			this.ShowInTaskbar = false;
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ClusterDialog_FormClosing);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.ClusterDialog_HelpRequested);
			this.groupBox_ClusterNodes.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion
	}
}
