/*
 * Extends the combo box with shell autocompletion and a most-recently-used list stored in the
 * registry. On handle creation it finds the inner edit window through GetComboBoxInfo, passes
 * Flags to SHAutoComplete, and on first creation loads the registry values url1, url2 and so on
 * into Items. On validation, new non-empty text is added to Items and written back under the next
 * number, using the key and hive chosen by MRUKey and MRUKeyHive.
 */
using System;
using Microsoft.Win32;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Diagnostics;
using System.ComponentModel;

namespace JALVIVIK.Windows.Forms
{
	/// <summary>
	/// Values are passed unchanged as the flag word of SHAutoComplete, so they must keep these bit
	/// values; AutoAppendForceOff needs unchecked to fit the top bit into an int.
	/// </summary>
	[Flags]
	public enum AutoCompleteFlags
	{
		FileSystem               = 0x00000001,
		URLHistory               = 0x00000002,
		URLMRU                   = 0x00000004,
		UseTab                   = 0x00000008,
		FileSystemOnly           = 0x00000010,
		FileSystemDirs           = 0x00000020,
		Enabled                  = FileSystem | URLHistory | URLMRU,

		AutoSuggestForceOn       = 0x10000000,
        AutoSuggestForceOff      = 0x20000000,
        AutoAppendForceOn        = 0x40000000,
        AutoAppendForceOff       = unchecked((int)0x80000000)
	}
	
	public enum MRUKeyHive
	{
		CurrentUser = 1,
		LocalMachine = 2
	}

	internal struct Rect
	{
		public int left;
		public int top;
		public int right;
		public int bottom;  
	}

	/// <summary>
	/// Field order and types mirror the native COMBOBOXINFO layout that GetComboBoxInfo fills, so
	/// reordering them breaks the marshaling.
	/// </summary>
	internal struct ComboBoxInfo 
	{
		public int   cbSize;
		public Rect  rcItem;
		public Rect  rcButton;
		public int   stateButton;
		public IntPtr hwndCombo;
		public IntPtr hwndEdit;
		public IntPtr hwndList; 
	}
		
	/// <summary>
	/// The url combo box.
	/// </summary>
	public class URLComboBox : ComboBox
	{
		/// <summary>
		/// Read only in OnHandleCreated, so changing Flags afterwards has no effect until the
		/// handle is recreated.
		/// </summary>
		private AutoCompleteFlags _flags = AutoCompleteFlags.FileSystem | AutoCompleteFlags.URLHistory | AutoCompleteFlags.URLMRU;
		private string _mruKey = @"Software\Microsoft\Internet Explorer\TypedURLs";
		private MRUKeyHive _mruKeyHive = MRUKeyHive.CurrentUser;

		/// <summary>
		/// Constructor.
		/// </summary>
		public URLComboBox()
		{

		}

		/// <summary>
		/// Returns null when the key name is empty or the subkey does not exist; callers own the
		/// returned key and must close it.
		/// </summary>
		private RegistryKey GetMRUKey(bool writable)
		{
			if (_mruKey.Length == 0) return null;
			
			RegistryKey mruKey = null;
			
			switch (_mruKeyHive)
			{
				case MRUKeyHive.LocalMachine :
					mruKey = Registry.LocalMachine.OpenSubKey(_mruKey, writable); 
					break;
				
				case MRUKeyHive.CurrentUser :
					mruKey = Registry.CurrentUser.OpenSubKey(_mruKey, writable); 
					break;
			}
			
			return mruKey;
		}
		
		private void TraceIgnoredError(Exception e)
		{
			Trace.WriteLine(e.Message);
			Trace.WriteLine(e.StackTrace);
		}
		
		private void MRUFill()
		{
			if (DesignMode) return;
			
			RegistryKey mruKey = null;
			
			try
			{
				int keyCounter = 1;
				string keyFormatString = "url{0}";
				object nameNotFoundObject = string.Empty;
				
				mruKey = GetMRUKey(false);

				if (mruKey != null)
				{
					object val;

					// Reads url1, url2 and so on, and stops at the first missing name, which is
					// detected by reference comparison with the sentinel; with url1, url2 and url4
					// present, only two items load.
					while ((val = mruKey.GetValue(string.Format(keyFormatString, keyCounter), nameNotFoundObject)) != nameNotFoundObject)
					{
						this.Items.Add(val);
						keyCounter++;
					}
				}
			}
			catch (Exception e)
			{
				//ignore
				TraceIgnoredError(e);
			}
			finally
			{
				if (mruKey != null) mruKey.Close();
			}
		}

		#region -- Properties --

		[DescriptionAttribute(@"Gets or sets the auto complete flags")]
		public AutoCompleteFlags Flags
		{
			get 
			{
				return _flags; 
			}

			set 
			{ 
				_flags = value;
			}
		}

		[DescriptionAttribute(@"The registry key name where the combo box maintains MRU list")]
		public string MRUKey
		{
			get 
			{
				return _mruKey;
			}

			set 
			{ 
				_mruKey = value;
			}
		}

		[DescriptionAttribute(@"The registry hive where the combo box maintains MRU list")]
		public MRUKeyHive MRUKeyHive
		{
			get 
			{ 
				return _mruKeyHive;
			}
			set 
			{ 
				_mruKeyHive = value;
			}
		}

		#endregion

		#region -- Overrides --

		/// <summary>
		/// Called when the combo box is validated.
		/// </summary>
		protected override void OnValidated(EventArgs e)
		{
			if (DesignMode) return;

			//add this to the mru list
			if (this.Text.Length > 0 && this.Items.IndexOf(this.Text) == -1)
			{
				this.Items.Add(this.Text);
				RegistryKey mruKey = null;

				try
				{
					mruKey = GetMRUKey(true);
			
					if (mruKey != null)
						mruKey.SetValue(string.Format("url{0}", this.Items.Count), this.Text);
				}
				catch (Exception ex)
				{
					TraceIgnoredError(ex);
				}
				finally
				{
					if (mruKey != null) mruKey.Close();
				}
			}
			
			base.OnValidated(e);
		}
		
		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);
			if (DesignMode) return;
			
			ComboBoxInfo cbInfo = new ComboBoxInfo();
			// The native call requires the caller to set cbSize before it fills the structure.
			cbInfo.cbSize = Marshal.SizeOf(cbInfo);
			
			if (UnManagedMethods.GetComboBoxInfo(base.Handle, ref cbInfo))
				UnManagedMethods.SHAutoComplete(cbInfo.hwndEdit, (IntPtr)(int) _flags);

			// Items outlive a recreated handle, so the list is read only on the first creation.
			if (!RecreatingHandle) MRUFill();
		}
		#endregion
	}
}
