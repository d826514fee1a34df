/*
 * A Windows Forms client that lists the Inbox of an IMAP server and opens a chosen message in a
 * viewer dialog. Each operation opens its own connection through the one shared oMailer object and
 * follows a fixed sequence: connect, select Inbox, search or fetch, then disconnect. labelStatus
 * is updated between steps, and Application.DoEvents is pumped after each update so the form can
 * repaint and a close request can set aborted. Every such point then checks aborted and exits the
 * application instead of going on. Failures go through DisplayError, which reads the error state
 * oMailer left behind, and GetAttachmentCount walks a message's body structure to flag rows that
 * have attachments.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace IMAP4Demo2
{
	/// <summary>
	/// Summary description for FormMain.
	/// </summary>
	public partial class FormMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// One late-bound COM instance, created by ProgID and shared by listing, message retrieval,
		/// the receive-data handler and the close handler. Its error properties are read right
		/// after each call, and the button and list are disabled during their work so two
		/// operations never drive it at once.
		/// </summary>
		private MailBee.IMAP4 oMailer = (MailBee.IMAP4)Microsoft.VisualBasic.Interaction.CreateObject("MailBee.IMAP4");
		/// <summary>
		/// Set only by FormMain_Closing. The long-running handlers test it after every DoEvents, so
		/// a close during a network step ends the application instead of going on to the next step.
		/// </summary>
		private bool aborted = false;
		/// <summary>
		/// Size in bytes of the message being retrieved, or -1 when there is none;
		/// oMailer_OnReceiveData shows progress only while it is not -1.
		/// </summary>
		private int curMsgSize = -1;
		private System.Windows.Forms.ListView listViewMsgs;
		private System.Windows.Forms.TextBox textBoxKey;
		private System.Windows.Forms.TextBox textBoxIMAPServer;
		private System.Windows.Forms.TextBox textBoxIMAPUser;
		private System.Windows.Forms.TextBox textBoxIMAPPassword;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Button buttonGetMailList;
		private System.Windows.Forms.CheckBox checkBoxNewOnly;
		private System.Windows.Forms.CheckBox checkBoxNewerFirst;
		private System.Windows.Forms.Label labelStatus;
		private System.Windows.Forms.ImageList imageListMsgIcons;
		private System.Windows.Forms.ColumnHeader columnHeader1;
		private System.Windows.Forms.ColumnHeader columnHeader2;
		private System.Windows.Forms.ColumnHeader columnHeader3;
		private System.Windows.Forms.ColumnHeader columnHeader4;
		private System.Windows.Forms.ColumnHeader columnHeader5;
		private System.ComponentModel.IContainer components;

		public FormMain()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(FormMain));
			this.listViewMsgs = new System.Windows.Forms.ListView();
			this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
			this.imageListMsgIcons = new System.Windows.Forms.ImageList(this.components);
			this.textBoxKey = new System.Windows.Forms.TextBox();
			this.textBoxIMAPServer = new System.Windows.Forms.TextBox();
			this.textBoxIMAPUser = new System.Windows.Forms.TextBox();
			this.textBoxIMAPPassword = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.buttonGetMailList = new System.Windows.Forms.Button();
			this.checkBoxNewOnly = new System.Windows.Forms.CheckBox();
			this.checkBoxNewerFirst = new System.Windows.Forms.CheckBox();
			this.labelStatus = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// listViewMsgs
			// 
			this.listViewMsgs.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																						   this.columnHeader1,
																						   this.columnHeader2,
																						   this.columnHeader3,
																						   this.columnHeader4,
																						   this.columnHeader5});
			this.listViewMsgs.FullRowSelect = true;
			this.listViewMsgs.Location = new System.Drawing.Point(1, 120);
			this.listViewMsgs.MultiSelect = false;
			this.listViewMsgs.Name = "listViewMsgs";
			this.listViewMsgs.Size = new System.Drawing.Size(600, 232);
			this.listViewMsgs.StateImageList = this.imageListMsgIcons;
			this.listViewMsgs.TabIndex = 7;
			this.listViewMsgs.View = System.Windows.Forms.View.Details;
			this.listViewMsgs.ItemActivate += new System.EventHandler(this.listViewMsgs_ItemActivate);
			// 
			// columnHeader1
			// 
			this.columnHeader1.Text = "";
			this.columnHeader1.Width = 12;
			// 
			// columnHeader2
			// 
			this.columnHeader2.Text = "From";
			this.columnHeader2.Width = 120;
			// 
			// columnHeader3
			// 
			this.columnHeader3.Text = "To";
			this.columnHeader3.Width = 120;
			// 
			// columnHeader4
			// 
			this.columnHeader4.Text = "Subject";
			this.columnHeader4.Width = 160;
			// 
			// columnHeader5
			// 
			this.columnHeader5.Text = "Date";
			this.columnHeader5.Width = 115;
			// 
			// imageListMsgIcons
			// 
			this.imageListMsgIcons.ImageSize = new System.Drawing.Size(13, 14);
			this.imageListMsgIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListMsgIcons.ImageStream")));
			this.imageListMsgIcons.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// textBoxKey
			// 
			this.textBoxKey.Location = new System.Drawing.Point(136, 8);
			this.textBoxKey.Name = "textBoxKey";
			this.textBoxKey.Size = new System.Drawing.Size(144, 20);
			this.textBoxKey.TabIndex = 0;
			this.textBoxKey.Text = "";
			// 
			// textBoxIMAPServer
			// 
			this.textBoxIMAPServer.Location = new System.Drawing.Point(136, 34);
			this.textBoxIMAPServer.Name = "textBoxIMAPServer";
			this.textBoxIMAPServer.Size = new System.Drawing.Size(144, 20);
			this.textBoxIMAPServer.TabIndex = 1;
			this.textBoxIMAPServer.Text = "";
			// 
			// textBoxIMAPUser
			// 
			this.textBoxIMAPUser.Location = new System.Drawing.Point(136, 60);
			this.textBoxIMAPUser.Name = "textBoxIMAPUser";
			this.textBoxIMAPUser.Size = new System.Drawing.Size(144, 20);
			this.textBoxIMAPUser.TabIndex = 2;
			this.textBoxIMAPUser.Text = "";
			// 
			// textBoxIMAPPassword
			// 
			this.textBoxIMAPPassword.Location = new System.Drawing.Point(136, 86);
			this.textBoxIMAPPassword.Name = "textBoxIMAPPassword";
			this.textBoxIMAPPassword.PasswordChar = '*';
			this.textBoxIMAPPassword.Size = new System.Drawing.Size(144, 20);
			this.textBoxIMAPPassword.TabIndex = 3;
			this.textBoxIMAPPassword.Text = "";
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(8, 8);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(120, 20);
			this.label1.TabIndex = 2;
			this.label1.Text = "MailBee License Key:";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(8, 60);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(120, 20);
			this.label2.TabIndex = 2;
			this.label2.Text = "IMAP4 UserName:";
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(8, 34);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(120, 20);
			this.label3.TabIndex = 2;
			this.label3.Text = "IMAP4 Server:";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(8, 86);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(120, 20);
			this.label4.TabIndex = 2;
			this.label4.Text = "IMAP4 Password:";
			this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// buttonGetMailList
			// 
			this.buttonGetMailList.Location = new System.Drawing.Point(296, 64);
			this.buttonGetMailList.Name = "buttonGetMailList";
			this.buttonGetMailList.Size = new System.Drawing.Size(168, 23);
			this.buttonGetMailList.TabIndex = 6;
			this.buttonGetMailList.Text = "Get List Of Messages";
			this.buttonGetMailList.Click += new System.EventHandler(this.buttonGetMailList_Click);
			// 
			// checkBoxNewOnly
			// 
			this.checkBoxNewOnly.Location = new System.Drawing.Point(296, 34);
			this.checkBoxNewOnly.Name = "checkBoxNewOnly";
			this.checkBoxNewOnly.Size = new System.Drawing.Size(168, 24);
			this.checkBoxNewOnly.TabIndex = 5;
			this.checkBoxNewOnly.Text = "Display New Message Only";
			// 
			// checkBoxNewerFirst
			// 
			this.checkBoxNewerFirst.Location = new System.Drawing.Point(296, 8);
			this.checkBoxNewerFirst.Name = "checkBoxNewerFirst";
			this.checkBoxNewerFirst.Size = new System.Drawing.Size(152, 24);
			this.checkBoxNewerFirst.TabIndex = 4;
			this.checkBoxNewerFirst.Text = "List Newer Message First";
			// 
			// labelStatus
			// 
			this.labelStatus.Location = new System.Drawing.Point(296, 88);
			this.labelStatus.Name = "labelStatus";
			this.labelStatus.Size = new System.Drawing.Size(280, 23);
			this.labelStatus.TabIndex = 5;
			this.labelStatus.Text = "Not Connected...";
			this.labelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// FormMain
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(602, 351);
			this.Controls.Add(this.labelStatus);
			this.Controls.Add(this.checkBoxNewOnly);
			this.Controls.Add(this.buttonGetMailList);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.textBoxKey);
			this.Controls.Add(this.textBoxIMAPServer);
			this.Controls.Add(this.textBoxIMAPUser);
			this.Controls.Add(this.textBoxIMAPPassword);
			this.Controls.Add(this.listViewMsgs);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.checkBoxNewerFirst);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "FormMain";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "MailBee IMAP4 Demo 2 C#";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormMain_Closing);
			this.Load += new System.EventHandler(this.FormMain_Load);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new FormMain());
		}

		/// <summary>
		/// Lists the Inbox: connects, selects Inbox, searches (all or only new), then fetches one
		/// envelope per number found and adds a row whose Tag holds that number for
		/// listViewMsgs_ItemActivate.
		/// </summary>
		private void buttonGetMailList_Click(object sender, System.EventArgs e)
		{
			// Used only to parse each envelope's Date string for the Date column.
			MailBee.Message oMessage = (MailBee.Message)Microsoft.VisualBasic.Interaction.CreateObject("MailBee.Message");
			int nMsgNum = -1;
			int nMsgsCnt = -1;
			int nCur = -1;
			int nEnd = -1;
			int nStep = -1;
			int nUid = -1;
			// Set by a failed step, so the status stays "Failed..." after the disconnect.
			bool bFailed = false;
			MailBee.Envelope oEnvelope;
			MailBee.Envelopes oEnvelopes;
			System.Array oUids;
			System.Windows.Forms.ListViewItem	oListViewItem;
			bool bHasAttachments;

			// Disabled for the whole run so a click handled during DoEvents cannot start a second
			// session on the shared oMailer; it is enabled again at the end.
			buttonGetMailList.Enabled = false;

			listViewMsgs.Items.Clear();
			oMailer.LicenseKey=textBoxKey.Text;
			oMailer.EnableEvents=true;
			labelStatus.Text = "Connecting...";
			System.Windows.Forms.Application.DoEvents();
			if(aborted)
			{
				System.Windows.Forms.Application.Exit();
				return;
			}

			// Port 143 is the standard IMAP port; server, user and password come straight from the
			// text boxes.
			if(oMailer.Connect(textBoxIMAPServer.Text, 143, textBoxIMAPUser.Text,
				textBoxIMAPPassword.Text)==true)
			{
				labelStatus.Text = "Selecting Inbox...";
				System.Windows.Forms.Application.DoEvents();
				if(aborted)
				{
					System.Windows.Forms.Application.Exit();
					return;
				}

				if(oMailer.SelectMailbox("Inbox")==true)
				{
					labelStatus.Text = "Message Search...";
					System.Windows.Forms.Application.DoEvents();
					if(aborted)
					{
						System.Windows.Forms.Application.Exit();
						return;
					}

					// The criterion is NEW or ALL depending on checkBoxNewOnly; the result's
					// bounds are read from the array below rather than assumed to start at 0.
					if(checkBoxNewOnly.Checked)
						oUids = (System.Array)oMailer.Search(true, "NEW", "US-ASCII");
					else
						oUids = (System.Array)oMailer.Search(true, "ALL", "US-ASCII");
					if(oMailer.IsError==false)
					{
						//we are only interested in the uids of the resulting search
						if(oUids.GetUpperBound(0) >= oUids.GetLowerBound(0))
						{
							// Newer first walks from the upper bound down with step -1; otherwise
							// the walk goes from the lower bound up with step 1.
							if(checkBoxNewerFirst.Checked)
							{
								nCur = oUids.GetUpperBound(0);
								nEnd = oUids.GetLowerBound(0);
								nStep = -1;
							}
							else
							{
								nCur = oUids.GetLowerBound(0);
								nEnd = oUids.GetUpperBound(0);
								nStep = 1;
							}

							nMsgNum = 1;
							// Total shown in the status text, e.g. bounds 0..4 give 4 - 0 + 1 = 5.
							nMsgsCnt = oUids.GetUpperBound(0) - oUids.GetLowerBound(0) + 1;

							// nEnd moves one step on in the walk's direction, so the != test below
							// still visits the last index: ascending 0..4 stops at 5, descending
							// 4..0 stops at -1, and a single entry is visited once either way.
							if(nStep < 0)
								nEnd--;
							else
								nEnd++;

							// This walks the indexes of oUids and loads the number at each; a
							// number that returns no single envelope adds no row.
							while(nCur != nEnd)
							{
								labelStatus.Text = string.Format("Loading envelope {0} of {1}...",
									nMsgNum, nMsgsCnt);
								System.Windows.Forms.Application.DoEvents();
								if(aborted)
								{
									System.Windows.Forms.Application.Exit();
									return;
								}
								
								// The same number is passed as both start and end so each call
								// asks for one envelope; the Count==1 check below skips the row
								// when none comes back.
								nUid = Convert.ToInt32(oUids.GetValue(nCur));
								oEnvelopes = oMailer.RetrieveEnvelopesEx(nUid,
									nUid, true, true, false, 0);
               
								// A failed fetch breaks the loop, keeping the rows loaded so far,
								// and execution still reaches the disconnect below.
								if(oMailer.IsError==false)
								{
									if(oEnvelopes.Count==1)
									{
										// With Count==1 the single element is at index 1, the
										// collection being indexed from 1.
										oEnvelope = oEnvelopes[1];
                                        
										bHasAttachments = GetAttachmentCount(oEnvelope.BodyStructure) > 0;
                                        
										oListViewItem = new System.Windows.Forms.ListViewItem();
										// listViewMsgs_ItemActivate reads this number back to
										// retrieve the full message.
										oListViewItem.Tag = nUid;
										oListViewItem.SubItems[0].Text = "";
										// State image 0 from imageListMsgIcons marks rows with
										// attachments; other rows get no state image.
										if(bHasAttachments)
											oListViewItem.StateImageIndex = 0;
										oListViewItem.SubItems.Add(oEnvelope.FromAddr);
										oListViewItem.SubItems.Add(oEnvelope.ToAddr);
										oListViewItem.SubItems.Add(oEnvelope.Subject);
										// The parsed DateTime is shown with ToString, so its
										// format follows the current culture.
										oListViewItem.SubItems.Add(oMessage.GetDateFromString(oEnvelope.Date, true).ToString());
										listViewMsgs.Items.Add(oListViewItem);
									}
								}
								else
								{
									if(aborted)
									{
										System.Windows.Forms.Application.Exit();
										return;
									}
									labelStatus.Text = "Failed...";
									bFailed = true;
									DisplayError();
									break;
								}

								nCur = nCur + nStep;
								nMsgNum = nMsgNum + 1;
							}

						}
						else //we have a empty result from the search
						{
							// An empty search is not an error: the loop is skipped and the session
							// still disconnects with status Successful.
							if(checkBoxNewOnly.Checked)
								MessageBox.Show("Mailbox contains no new messages", "",
									MessageBoxButtons.OK, MessageBoxIcon.Information);
							else
								MessageBox.Show("Mailbox contains no messages", "",
									MessageBoxButtons.OK, MessageBoxIcon.Information);
						}
					}
					else
					{
						if(aborted)
						{
							System.Windows.Forms.Application.Exit();
							return;
						}
						labelStatus.Text = "Failed...";
						bFailed = true;
						DisplayError();
					}
				}
				else
				{
					if(aborted)
					{
						System.Windows.Forms.Application.Exit();
						return;
					}
					labelStatus.Text = "Failed...";
					bFailed = true;
					DisplayError();
				}

				//the mailbee object must be disconnected, after receiving messages from it
				labelStatus.Text = "Disconnecting...";
				System.Windows.Forms.Application.DoEvents();
				if(aborted)
				{
					System.Windows.Forms.Application.Exit();
					return;
				}
				// Reached on every path that connected, including search and fetch failures, since
				// those branches fall through to here.
				oMailer.Disconnect();
				if(aborted)
				{
					System.Windows.Forms.Application.Exit();
					return;
				}
				labelStatus.Text = bFailed ? "Failed..." : "Successful";
            
			}
			else
			{
				// Connect failed, so there is no session to disconnect.
				labelStatus.Text = "Failed...";
				DisplayError();
			}

			buttonGetMailList.Enabled = true;
		}

		/// <summary>
		/// Turns oMailer's last error into a message box. A few connection and login codes get
		/// fixed text and any other code uses ErrDesc; the server's response is appended only when
		/// it is not empty.
		/// </summary>
		private void DisplayError()
		{
			string sErr;

			switch(oMailer.ErrCode)
			{
				case 3:
					sErr = "No machine under this name";
					break;
				case 4:
					sErr = "No such IP or IMAP4 service is not available";
					break;
				case 5:
					sErr = "Timeout occured";
					break;
				case 6:
					sErr = "Connection aborted by the server";
					break;
				case 8:
					sErr = "Unknown connection error";
					break;
				case 303:
					sErr = "Username is empty";
					break;
				default:
					sErr = oMailer.ErrDesc;
					break;
			}

			if(oMailer.ServerResponse!="")
				MessageBox.Show(string.Format("{0}, Error#{1}\r\nServer Responded: {2}",
					sErr, oMailer.ErrCode, oMailer.ServerResponse), "Error",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			else
				MessageBox.Show(string.Format("{0}, Error#{1}",
					sErr, oMailer.ErrCode), "Error",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
		}

		/// <summary>
		/// Resets state and attaches the receive-data handler once, when the form loads, before
		/// either operation can run.
		/// </summary>
		private void FormMain_Load(object sender, System.EventArgs e)
		{
			aborted = false;
			curMsgSize = -1;
			oMailer.OnReceiveData += new MailBee._IIMAP4Events_OnReceiveDataEventHandler(oMailer_OnReceiveData);
		}

		/// <summary>
		/// Sets aborted so a handler paused in DoEvents exits on its next check, and calls Abort on
		/// oMailer when it is busy with a call.
		/// </summary>
		private void FormMain_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			aborted = true;
			if(oMailer.Busy==true)
				oMailer.Abort();
		}

		/// <summary>
		/// Progress callback from oMailer. It updates only while curMsgSize is set, which happens
		/// within listViewMsgs_ItemActivate around RetrieveSingleMessage, and pumps messages so the
		/// label repaints. Proceed is left unchanged.
		/// </summary>
		private void oMailer_OnReceiveData(int BytesReceived, ref bool Proceed)
		{
			if(this.curMsgSize > -1)
			{
				labelStatus.Text = string.Format("Retrieving message, {0} bytes of {1} received",
					BytesReceived, this.curMsgSize);
				System.Windows.Forms.Application.DoEvents();
			}
		}

		/// <summary>
		/// Opens the activated row's message: a new connection, select Inbox, read the size for
		/// progress, retrieve the whole message, disconnect, then show it in FormViewMsg as a modal
		/// dialog.
		/// </summary>
		private void listViewMsgs_ItemActivate(object sender, System.EventArgs e)
		{
			MailBee.Message oMessage;
			int nMsg = 0;
			//we are disabling the listbox until the message is retrieved and disconnected
			//this way, we aren't retrieving 2 messages at once
			listViewMsgs.Enabled = false;

			labelStatus.Text = "Connecting...";
			System.Windows.Forms.Application.DoEvents();
			if(oMailer.Connect(textBoxIMAPServer.Text, 143, textBoxIMAPUser.Text,
				textBoxIMAPPassword.Text)==true)
			{
				labelStatus.Text = "Selecting Inbox...";
				System.Windows.Forms.Application.DoEvents();
				if(aborted)
				{
					System.Windows.Forms.Application.Exit();
					return;
				}
				if(oMailer.SelectMailbox("Inbox")==true)
				{
					//get the number of the msg selected from the tag
					nMsg = Convert.ToInt32(((ListView)sender).FocusedItem.Tag);

					labelStatus.Text = "Obtaining message size...";
					System.Windows.Forms.Application.DoEvents();

					if(aborted)
					{
						System.Windows.Forms.Application.Exit();
						return;
					}
					// Stored so the progress text can read "X bytes of Y"; it is reset to -1 right
					// after the retrieval so later data events show nothing.
					curMsgSize= oMailer.RetrieveMessagesSize(nMsg,nMsg,true);
					if(oMailer.IsError==false)
					{
						labelStatus.Text = string.Format("Retrieving message, {0} bytes of {1} received",
							0, this.curMsgSize);
						System.Windows.Forms.Application.DoEvents();

						if(aborted)
						{
							System.Windows.Forms.Application.Exit();
							return;
						}
						oMessage = oMailer.RetrieveSingleMessage(nMsg,true);
						this.curMsgSize = -1;
						if(oMailer.IsError==false)
						{
							//the mailbee object must be disconnected, after receiving messages from it
							labelStatus.Text = "Disconnecting...";
							System.Windows.Forms.Application.DoEvents();
							if(aborted)
							{
								System.Windows.Forms.Application.Exit();
								return;
							}
							// Disconnects before the dialog opens, so the session is closed while
							// the user reads.
							oMailer.Disconnect();
							if(aborted)
							{
								System.Windows.Forms.Application.Exit();
								return;
							}
							//view the message
							FormViewMsg frmViewMsg = new FormViewMsg(oMessage);
							labelStatus.Text = "Viewing message...";
							// ShowDialog blocks until the viewer closes; a modal form is not
							// disposed by closing, hence the explicit Dispose.
							frmViewMsg.ShowDialog();
							frmViewMsg.Dispose();
							labelStatus.Text = "Successful";
						}
						else
						{
							if(aborted)
							{
								System.Windows.Forms.Application.Exit();
								return;
							}
							labelStatus.Text = "Failed";
							DisplayError();
						}
					}
					else
					{
						if(aborted)
						{
							System.Windows.Forms.Application.Exit();
							return;
						}
						labelStatus.Text = "Failed";
						DisplayError();
					}
				}
				else
				{
					if(aborted)
					{
						System.Windows.Forms.Application.Exit();
						return;
					}
					labelStatus.Text = "Failed";
					DisplayError();
				}
				// The success branch has already disconnected; the failure branches reach here
				// still connected and close the session here.
				if(oMailer.Connected) //shouldnt happen, but just in case
					oMailer.Disconnect();
			}
			else
			{
				if(aborted)
				{
					System.Windows.Forms.Application.Exit();
					return;
				}
				labelStatus.Text = "Failed";
				DisplayError();
			}

			// Enabled again on every path that does not exit the application.
			listViewMsgs.Enabled = true;
		}


		///<summary>
		/// Recursively gets all the MailBee.BodyPartStructure objects in the MailBee.BodyPartStructure passed
		/// that are flagged as attachments, or are themselves other messages or encapsulated messages
		///</summary>
		///<param name="oBodyPart">The top levelMailBee.BodyPartStructure to search the subparts collection of</param>
		///<returns>An Integer representing the number of attachments</returns>
		private int GetAttachmentCount(MailBee.BodyPartStructure oBodyPart)
		{
			int attachmentcount = 0;
            
			// A multipart part counts the sum of its subparts; a leaf counts 1 if its disposition
			// is attachment, it has a file name, or its common type is message. For example, a
			// multipart holding a plain text leaf and a leaf named a.pdf gives 0 + 1 = 1.
			if(oBodyPart.IsMultipart)
			{
				foreach(MailBee.BodyPartStructure oSubPart in oBodyPart.SubParts)
				{
					attachmentcount += GetAttachmentCount(oSubPart);
				}
			}
			else
				if(oBodyPart.Disposition == "attachment" || oBodyPart.Filename != "" || oBodyPart.ContentCommonType == "message")
				attachmentcount = 1;

			return attachmentcount;
		}
	}
}
