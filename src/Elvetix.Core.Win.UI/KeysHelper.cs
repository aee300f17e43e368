/*
 * Decides whether a key code counts as character input.
 */
using System;
using System.Windows.Forms;

namespace Elvetix.Core.Win.UI
{
	public static class KeysHelper
	{
		public static bool IsInputCharKey(Keys key)
		{
			// The comparisons use the whole Keys value, so a key combined with a modifier such as
			// Shift|A falls outside every case. Numeric keypad digits also return false.
			if (((Int32)key >= (Int32)Keys.A) && ((Int32)key <= (Int32)Keys.Z))
				return (true);

			if (((Int32)key >= (Int32)Keys.D0) && ((Int32)key <= (Int32)Keys.D9))
				return (true);

			switch (key)
			{

				case Keys.Divide:
				case Keys.Oemplus:
				case Keys.OemMinus:
				case Keys.OemPeriod:
				case Keys.OemCloseBrackets:
				case Keys.OemOpenBrackets:
				case Keys.OemBackslash:
				case Keys.OemPipe:
				case Keys.Oemtilde:
				case Keys.OemQuestion:
				case Keys.OemQuotes:
				case Keys.Space:
				case Keys.Back:
					return (true);

				default:
					break;
			}

			return (false);
		}
	}
}
