/*
 * Declares the native calls the combo box uses to get its child window handles and to enable shell
 * autocompletion.
 */
using System;
using System.Runtime.InteropServices;

namespace JALVIVIK.Windows.Forms
{
	internal class UnManagedMethods
	{
		[DllImport("User32.dll")]
		internal static extern bool GetComboBoxInfo(IntPtr hwndCombo, ref ComboBoxInfo info);
		[DllImport("Shlwapi.dll")]
		internal static extern void SHAutoComplete(IntPtr hwnd, IntPtr flags);
	}
}
