/*
 * Turns recipient search input into arrays of RecipientFilterClause, and supplies the darkened
 * overlay shown over a control while recipients load. Filters come either from the ten digit
 * prefixes or from the first condition of each visible column filter in band 0 of an UltraGrid.
 * GetEnglishAlphabetHtml builds a matching strip of "#" and A–Z links. ShowGridWaitImage(true,
 * ctl) places a PictureBox holding a GetGridWaitImage snapshot beside the control and records it
 * in a static per-control dictionary. ShowGridWaitImage(false, ctl) then removes that PictureBox,
 * disposes it and forgets it.
 */
using System;
using System.Collections.Generic;
using Elvetix.Contracts.Data.Recipient;
using Infragistics.Win.UltraWinGrid;
using Elvetix.Contracts.Data.Search;
using Elvetix.Resources.Core;
using Elvetix.Core.Win.UI.Controls;
using System.Windows.Forms;
using TalriTia.Windows.Drawing;
using System.Drawing;

namespace Elvetix.Core.Win.UI
{
	/// <summary>
	/// Static class used to dynamically load recipients
	/// </summary>
	public static class DynamicRecipientLoader
	{
		/// <summary>
		/// Maps each control to its overlay PictureBox. It is created lazily on the first
		/// ShowGridWaitImage call and shared by every control; entries are removed when the overlay
		/// is hidden.
		/// </summary>
		private static Dictionary<Control, PictureBox> _hshControlWaitImages;

		/// <summary>
		/// Creates a filter that filters recipients based on numeric characters
		/// </summary>
		/// <returns></returns>
		public static RecipientFilterClause[] BuildNameStartsWithNumericFilter()
		{
			List<RecipientFilterClause> arrRecipFilterClauses = new List<RecipientFilterClause>();

			// Builds one Name StartsWith clause per digit 0 through 9, each carrying Or.
			for (int iNum = 0; iNum < 10; iNum++)
			{
				RecipientFilterClause clause = new RecipientFilterClause(RecipientFilterField.Name, SearchComparisonType.StartsWith, iNum.ToString());
				clause.LogicalOperator = SearchLogicalOperator.Or;
				arrRecipFilterClauses.Add(clause);
			}

			// The first clause switches to And and opens a parenthesis, and the last closes it.
			// The ten tests therefore form one bracketed group, (starts with 0 Or … Or starts with
			// 9), with And on its first clause.
			arrRecipFilterClauses[0].LogicalOperator = SearchLogicalOperator.And;
			arrRecipFilterClauses[0].HasLeftParenthesis = 1;
			arrRecipFilterClauses[arrRecipFilterClauses.Count - 1].HasRightParenthesis = 1;

			return (arrRecipFilterClauses.ToArray());
		}

		/// <summary>
		/// Builds a recipient filter clause based on the filters set in the
		/// specified grid
		/// </summary>
		/// <param name="grid"></param>
		/// <returns></returns>
        public static RecipientFilterClause[] BuildRecipientFilter(UltraGrid grid)
		{
			List<RecipientFilterClause> arrRecipFilterClauses = new List<RecipientFilterClause>();
			// Only band 0 filters are read; hidden columns and columns without conditions are
			// skipped.
			foreach (ColumnFilter cf in grid.DisplayLayout.Bands[0].ColumnFilters)
			{
				if (!cf.Column.Hidden && cf.FilterConditions.Count > 0)
				{
					SearchComparisonType searchCompType = SearchComparisonType.Contains;

					// Only the first condition of a column is used; any further conditions are
					// ignored.
					FilterCondition filterCondition = cf.FilterConditions[0];
					// Convert.ToString turns a null value into an empty string, so both null and
					// empty compare values skip the column.
					if (String.IsNullOrEmpty(Convert.ToString(filterCondition.CompareValue)) == false)
					{
						// Operators not listed keep the default Contains. Match and Like both map
						// to Like, and DoesNotMatch and NotLike both map to NotLike.
						switch (filterCondition.ComparisionOperator)
						{
							case FilterComparisionOperator.Contains:
								searchCompType = SearchComparisonType.Contains;
								break;
							case FilterComparisionOperator.DoesNotContain:
								searchCompType = SearchComparisonType.DoesNotContain;
								break;

							case FilterComparisionOperator.Match:
								searchCompType = SearchComparisonType.Like;
								break;
							case FilterComparisionOperator.DoesNotMatch:
								searchCompType = SearchComparisonType.NotLike;
								break;

							case FilterComparisionOperator.Like:
								searchCompType = SearchComparisonType.Like;
								break;
							case FilterComparisionOperator.NotLike:
								searchCompType = SearchComparisonType.NotLike;
								break;

							case FilterComparisionOperator.StartsWith:
								searchCompType = SearchComparisonType.StartsWith;
								break;
							case FilterComparisionOperator.DoesNotStartWith:
								searchCompType = SearchComparisonType.DoesNotStartWith;
								break;
							case FilterComparisionOperator.EndsWith:
								searchCompType = SearchComparisonType.EndsWith;
								break;
							case FilterComparisionOperator.DoesNotEndWith:
								searchCompType = SearchComparisonType.DoesNotEndWith;
								break;

							case FilterComparisionOperator.Equals:
								searchCompType = SearchComparisonType.Equal;
								break;
							case FilterComparisionOperator.NotEquals:
								searchCompType = SearchComparisonType.NotEqual;
								break;

							case FilterComparisionOperator.LessThan:
								searchCompType = SearchComparisonType.LessThan;
								break;
							case FilterComparisionOperator.LessThanOrEqualTo:
								searchCompType = SearchComparisonType.LessThanOrEqual;
								break;
							case FilterComparisionOperator.GreaterThan:
								searchCompType = SearchComparisonType.GreaterThan;
								break;
							case FilterComparisionOperator.GreaterThanOrEqualTo:
								searchCompType = SearchComparisonType.GreaterThanOrEqual;
								break;
						}

						// Column keys are matched case-insensitively against fixed names. A key
						// that matches none stays None and adds no clause.
						string strColumnKey = cf.Column.Key;
						RecipientFilterField filterField = RecipientFilterField.None;

						if (String.Compare(strColumnKey, "FullName", StringComparison.OrdinalIgnoreCase) == 0)
						{
							filterField = RecipientFilterField.Name;
						}
						else if (String.Compare(strColumnKey, "LastName", StringComparison.OrdinalIgnoreCase) == 0)
						{
							filterField = RecipientFilterField.LastName;
						}
						else if (String.Compare(strColumnKey, "FirstName", StringComparison.OrdinalIgnoreCase) == 0)
						{
							filterField = RecipientFilterField.FirstName;
						}
						else if (String.Compare(strColumnKey, "Dynamic", StringComparison.OrdinalIgnoreCase) == 0)
						{
							filterField = RecipientFilterField.DynamicList;
						}
						else if (String.Compare(strColumnKey, "Status", StringComparison.OrdinalIgnoreCase) == 0)
						{
							filterField = RecipientFilterField.Status;
						}
						else if (String.Compare(strColumnKey, "EmailAddress", StringComparison.OrdinalIgnoreCase) == 0)
						{
							filterField = RecipientFilterField.EmailAddress;
						}
						else if (strColumnKey.StartsWith("RecipVar", StringComparison.OrdinalIgnoreCase))
						{
							// The digits after "RecipVar" pick the variable: "RecipVar3" gives 3,
							// which maps to the enum value two steps after RecipVar1. A
							// non-numeric or empty suffix makes Convert.ToInt32 throw
							// FormatException, and that exception leaves this method.
							int iColPos = Convert.ToInt32(strColumnKey.Substring("RecipVar".Length));
							filterField = (RecipientFilterField)((int)RecipientFilterField.RecipVar1 + iColPos - 1);
						}
						if (filterField != RecipientFilterField.None)
						{
							arrRecipFilterClauses.Add(
								new RecipientFilterClause(filterField,
									searchCompType, Convert.ToString(filterCondition.CompareValue)));
						}
					}
				}
			}

			// Returns an empty array when no column qualifies.
			return (arrRecipFilterClauses.ToArray());
		}

		/// <summary>
		/// Returns the alphabet HTML to use when selecting recipients
		/// </summary>
		/// <returns></returns>
		public static string GetAlphabetHtml()
		{
			return GetEnglishAlphabetHtml();
		}

		/// <summary>
		/// Returns the alphabet HTML to use when selecting recipients
		/// </summary>
		/// <returns></returns>
        public static string GetEnglishAlphabetHtml()
        {
            // Places the same value in both href and link text, so "B" becomes <a href="B">B</a>.
            string strAlphaHtml = "<a href=\"{0}\">{0}</a>";
            string strOut =  ResourceValuesContext.Instance.GetStringBestGuess("Name Starts With") + ":    ";

            // The "#" link comes first, straight after the localized label.
            strOut += String.Format(strAlphaHtml, "#");

            // now add the alphabet
            int iAChar = Microsoft.VisualBasic.Strings.AscW("A");
            int iZChar = Microsoft.VisualBasic.Strings.AscW("Z");
            // Loops over character codes A through Z inclusive, adding 26 links, each preceded by
            // three spaces.
            for (int iAlphaChar = iAChar; iAlphaChar <= iZChar; iAlphaChar++)
            {
                strOut += "   " + String.Format(strAlphaHtml, Microsoft.VisualBasic.Strings.ChrW(iAlphaChar));
            }

            // return the alphabet listing
            return (strOut);
        }

		/// <summary>
		/// Returns a snapshot of a control with a semi-transparent black overlay on it
		/// </summary>
		/// <param name="ctl"></param>
		/// <returns></returns>
		public static Image GetGridWaitImage(Control ctl)
		{
			// A null text means no caption is drawn.
			return (GetGridWaitImage(ctl, null));
		}

		/// <summary>
		/// Returns a snapshot of a control with a semi-transparent black overlay on it
		/// </summary>
		/// <param name="ctl"></param>
		/// <returns></returns>
		public static Image GetGridWaitImage(Control ctl, String text)
		{
			// Defaults to 28 pt Calibri.
			return (GetGridWaitImage(ctl, text, 28, "Calibri"));
		}

		/// <summary>
		/// Returns a snapshot of a control with a semi-transparent black overlay on it
		/// </summary>
		/// <param name="ctl"></param>
		/// <returns></returns>
		public static Image GetGridWaitImage(Control ctl, String text, float fontSize)
		{
			return (GetGridWaitImage(ctl, text, fontSize, "Calibri"));
		}

		/// <summary>
		/// Returns a snapshot of a control with a semi-transparent black overlay on it
		/// </summary>
		/// <param name="ctl"></param>
		/// <returns></returns>
		public static Image GetGridWaitImage(Control ctl, String text, float fontSize, string fontName)
		{
			// Copies the capture into a new bitmap of the same size, then disposes the capture.
			// The caller owns the returned bitmap and must dispose it; ShowGridWaitImage does this
			// when hiding.
			Image img = DrawingUtils.CaptureWindowImage(ctl);
			Bitmap bmp = new Bitmap(img.Width, img.Height);
			using (Graphics g = Graphics.FromImage(bmp))
			{
				g.DrawImageUnscaled(img, 0, 0);
				img.Dispose();

				// draw the semi-transparent rectangle
				using (SolidBrush brush = new SolidBrush(Color.FromArgb(128, Color.Black)))
				{
					// Alpha 128 of 255 darkens the whole snapshot with roughly half-opaque black.
					g.FillRectangle(brush, 0, 0, bmp.Width, bmp.Height);
				}

				// draw the text string if specified
				if (!String.IsNullOrEmpty(text))
				{
					StringFormat sfmt = new StringFormat();
					sfmt.Alignment = StringAlignment.Center;
					sfmt.LineAlignment = StringAlignment.Center;

					using (Font font = new Font(fontName, fontSize, FontStyle.Bold))
					{
						using (SolidBrush textBrush = new SolidBrush(Color.White))
						{
							// Draws bold white text centered both ways within the full bitmap.
							g.DrawString(text, font, textBrush, new Rectangle(0, 0, bmp.Width, bmp.Height), sfmt);
						}
					}
				}
			}
			return (bmp);
		}

		/// <summary>
		/// Displays the busy wait image sheet for a control
		/// </summary>
		/// <param name="bShow"></param>
		/// <param name="ctl"></param>
		public static void ShowGridWaitImage(bool bShow, Control ctl)
		{
			// Checks the argument before the shared dictionary is created or touched.
			if (ctl == null)
			{
				throw new ArgumentNullException("ctl");
			}

			if (_hshControlWaitImages == null)
			{
				_hshControlWaitImages = new Dictionary<Control, PictureBox>();
			}

			PictureBox pb = null;
			if (_hshControlWaitImages.ContainsKey(ctl) == true)
			{
				pb = _hshControlWaitImages[ctl];
				// A disposed PictureBox is treated as missing, so a new one is built for a show
				// request.
				if (pb.IsDisposed == true)
				{
					pb = null;
				}
			}

			if (pb == null)
			{
				// if we're showing, create a picturebox if the control wasn't found
				if (bShow == true)
				{
					pb = new PictureBox();
					// The image is stretched to fill the box, and the box stays hidden until its
					// image is set below.
					pb.SizeMode = PictureBoxSizeMode.StretchImage;
					pb.Visible = false;

					Control ctlParent = ctl.Parent;
					// Climbs past TableLayoutPanel ancestors, because a TableLayoutPanel arranges
					// added controls into its cells instead of letting them overlay another
					// control.
					while (ctlParent is TableLayoutPanel)
					{
						ctlParent = ctlParent.Parent;
					}

					Control.ControlCollection col = null;
					// UltraPanel hosts its children in ClientArea.Controls rather than in its own
					// Controls collection.
					if (ctlParent is Infragistics.Win.Misc.UltraPanel)
					{
						col = ((Infragistics.Win.Misc.UltraPanel)ctlParent).ClientArea.Controls;
					}
					else
					{
						col = ctlParent.Controls;
					}
					col.Add(pb);
					_hshControlWaitImages[ctl] = pb;
				}
				else
				{
					// Hiding a control that has no overlay does nothing.
					return;
				}
			}

			// now show the image or hide the image
			if (bShow == true)
			{
				// Hides the overlay first so the snapshot does not capture it. Refresh then
				// repaints the control so the capture shows its current content.
				pb.Hide();
				pb.Bounds = ctl.Bounds;
				ctl.Refresh();
				pb.Image = GetGridWaitImage(ctl, "Loading Recipients...");
				pb.Show();
				// Raises the overlay above the control in z-order so it covers it.
				pb.BringToFront();
			}
			else
			{
				pb.Hide();
				// Removes the box from the same collection it was added to, repeating the
				// UltraPanel check.
				if (pb.Parent != null)
				{
					Control ctrlParent = pb.Parent;

					Control.ControlCollection col = null;
					if (ctrlParent is Infragistics.Win.Misc.UltraPanel)
					{
						col = ((Infragistics.Win.Misc.UltraPanel)ctrlParent).ClientArea.Controls;
					}
					else
					{
						col = ctrlParent.Controls;
					}
					col.Remove(pb);
				}

				// Detaches the image before disposing it, so the PictureBox never holds a disposed
				// image.
				if (pb.Image != null)
				{
					Image imgTmp = pb.Image;
					pb.Image = null;
					imgTmp.Dispose();
				}

				// remove the entry from the dictionary
				_hshControlWaitImages.Remove(ctl);

				// dispose of the PictureBox
				pb.Dispose();
			}
		}
    }
}
