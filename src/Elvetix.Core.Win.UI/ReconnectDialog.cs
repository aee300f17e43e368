/*
 * Counts down to an automatic reconnect. The dialog closes with Retry when the time runs out or
 * when Reconnect Now is clicked, and with Abort when Exit is clicked.
 */
using Elvetix.Core.Win.UI.Properties;
using System;
using System.Windows.Forms;
using TalriTia;

namespace Elvetix.Core.Win.UI
{
	public partial class ReconnectDialog : Form
	{
		public ReconnectDialog()
		{
			InitializeComponent();

			// Default countdown. Set ReconnectInterval before showing the dialog; the Shown
			// handler resets the elapsed time.
			ReconnectInterval = TimeSpan.FromSeconds(60);
		}

		public TimeSpan ReconnectInterval { get; set; }
		public TimeSpan RemainingInterval { get { return ReconnectInterval - totalElapsedTime; } }

		private TimeSpan totalElapsedTime;
		private DateTime prevTime;

		private void UpdateReconnectTimerDisplay()
		{
			lblReconnectTime.Value = string.Format("Auto Reconnect in <b>{0}</b> seconds", Math.Round(RemainingInterval.TotalSeconds).ToInt());
			lblReconnectTime.Refresh();
		}

		private void ReconnectDialog_Shown(object sender, EventArgs e)
		{
			// The countdown starts when the form is shown and ticks once per second.
			keepAliveTimer.Interval = (int)TimeSpan.FromSeconds(1).TotalMilliseconds;
			prevTime = DateTime.Now;
			totalElapsedTime = TimeSpan.Zero;
			UpdateReconnectTimerDisplay();
			keepAliveTimer.Start();
		}

		private void ReconnectDialog_Load(object sender, EventArgs e)
		{
		}

		private void ReconnectDialog_FormClosing(object sender, FormClosingEventArgs e)
		{
			keepAliveTimer.Stop();
		}

		private void keepAliveTimer_Tick(object sender, EventArgs e)
		{
			DateTime curTime = DateTime.Now;
			// Adds the real elapsed clock time rather than assuming each tick took one second, so
			// a late tick still counts in full. For example, ticks at 1.0 s and 2.4 s bring 60 s
			// down to 57.6, which is shown as 58.
			TimeSpan elapsedTime = curTime - prevTime;
			prevTime = curTime;
			totalElapsedTime = totalElapsedTime.Add(elapsedTime);
			UpdateReconnectTimerDisplay();

			// Setting DialogResult on a modal form closes it.
			if (RemainingInterval <= TimeSpan.Zero)
			{
				keepAliveTimer.Stop();
				DialogResult = DialogResult.Retry;
			}
		}

		private void btnReconnect_Click(object sender, EventArgs e)
		{
			DialogResult = DialogResult.Retry;
		}

		private void btnExit_Click(object sender, EventArgs e)
		{
			DialogResult = DialogResult.Abort;
		}
	}
}
