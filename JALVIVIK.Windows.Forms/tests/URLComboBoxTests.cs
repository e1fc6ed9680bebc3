/*
 * Tests a URLComboBox on a shown form. Tests seed numbered url values under a test registry key in
 * the chosen hive and show the combo with that key. They then check its item list, or run form
 * validation and check what it lists and writes back. Dispose deletes the key from both hives
 * after each test.
 */
using System;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;

namespace JALVIVIK.Windows.Forms.Tests
{
	public class URLComboBoxTests : IDisposable
	{
		private const string Key = @"Software\URLComboBoxTests";

		public void Dispose()
		{
			// Passing false keeps deletion from throwing when a test never created the key.
			Registry.CurrentUser.DeleteSubKeyTree(Key, false);
			Registry.LocalMachine.DeleteSubKeyTree(Key, false);
		}

		private static RegistryKey Hive(MRUKeyHive hive)
		{
			return hive == MRUKeyHive.LocalMachine ? Registry.LocalMachine : Registry.CurrentUser;
		}

		private static void WriteList(MRUKeyHive hive, params string[] urls)
		{
			// Values are named by one-based position and a null entry writes nothing, so (a, b, c,
			// null, e) gives url1 to url3 and url5.
			using (RegistryKey key = Hive(hive).CreateSubKey(Key))
				for (int i = 0; i < urls.Length; i++)
					if (urls[i] != null) key.SetValue("url" + (i + 1), urls[i]);
		}

		// A shown form holding the combo and a second control, as a program lays them out.
		private static URLComboBox Show(Form form, string mruKey, MRUKeyHive hive)
		{
			URLComboBox combo = new URLComboBox { MRUKey = mruKey, MRUKeyHive = hive, Flags = AutoCompleteFlags.Enabled };
			form.Controls.Add(combo);
			form.Controls.Add(new Button { Top = 40 });
			form.Show();
			return combo;
		}

		private static void Validate(Form form, URLComboBox combo, string text)
		{
			// The combo is made active and given the text before ValidateChildren runs validation
			// over the form's children.
			form.ActiveControl = combo;
			combo.Text = text;
			form.ValidateChildren();
		}

		[DllImport("libc")]
		private static extern int dup(int fd);
		[DllImport("libc")]
		private static extern int dup2(int fd, int fd2);

		// The stand-in for SHAutoComplete reports each call on stderr (descriptor 2).
		[Fact]
		public void ShownComboAttachesAutocompleteToItsEditBox()
		{
			string log = Path.GetTempFileName(), expected;
			// dup keeps a copy of the real stderr so it can be restored once the form is shown;
			// only that span is captured in the log.
			int stderr = dup(2);
			using (FileStream file = File.OpenWrite(log))
			using (Form form = new Form())
			{
				// On Unix the stream's handle is its file descriptor, so dup2 points descriptor 2
				// at the log file.
				dup2((int)file.SafeFileHandle.DangerousGetHandle(), 2);
				expected = string.Format("window 0x{0:x}, flags 0x7", Show(form, "", MRUKeyHive.CurrentUser).Handle.ToInt64());
				dup2(stderr, 2);
			}
			Assert.Contains(expected, File.ReadAllText(log));
			File.Delete(log);
		}

		[Theory]
		[InlineData(MRUKeyHive.CurrentUser)]
		[InlineData(MRUKeyHive.LocalMachine)]
		public void FillListsTheKeysUrlsInOrderUpToTheFirstGap(MRUKeyHive hive)
		{
			WriteList(hive, "http://a/", "http://b/", "http://c/", null, "http://e/");
			using (Form form = new Form())
			{
				URLComboBox combo = Show(form, Key, hive);
				// The gap at url4 ends reading, so url5 is not listed.
				Assert.Equal(new object[] { "http://a/", "http://b/", "http://c/" }, combo.Items.Cast<object>());
			}
		}

		[Theory]
		[InlineData(Key)]
		[InlineData("")]
		public void FillWithoutAKeyLeavesTheListEmpty(string mruKey)
		{
			using (Form form = new Form())
				Assert.Empty(Show(form, mruKey, MRUKeyHive.CurrentUser).Items);
		}

		[Fact]
		public void ValidatedNewTextIsListedAndStoredAsTheNextUrl()
		{
			WriteList(MRUKeyHive.CurrentUser, "http://a/", "http://b/");
			using (Form form = new Form())
			{
				URLComboBox combo = Show(form, Key, MRUKeyHive.CurrentUser);
				Validate(form, combo, "http://c/");
				// A one-based position of 3 means the new text follows the two seeded items,
				// matching the url3 name it is stored under.
				Assert.Equal(3, combo.Items.IndexOf("http://c/") + 1);
				using (RegistryKey key = Registry.CurrentUser.OpenSubKey(Key))
					Assert.Equal("http://c/", key.GetValue("url3"));
			}
		}

		[Theory]
		[InlineData("")]
		[InlineData("http://a/")]
		public void ValidatedEmptyOrListedTextAddsNothing(string text)
		{
			WriteList(MRUKeyHive.CurrentUser, "http://a/");
			using (Form form = new Form())
			{
				URLComboBox combo = Show(form, Key, MRUKeyHive.CurrentUser);
				Validate(form, combo, text);
				Assert.Single(combo.Items);
				using (RegistryKey key = Registry.CurrentUser.OpenSubKey(Key))
					Assert.Equal(new[] { "url1" }, key.GetValueNames());
			}
		}

		[Theory]
		[InlineData("")]
		[InlineData(Key + @"\Missing")]
		public void ValidatedWithoutAKeyWritesNothing(string mruKey)
		{
			using (Form form = new Form())
			{
				URLComboBox combo = Show(form, mruKey, MRUKeyHive.CurrentUser);
				Validate(form, combo, "http://c/");
				// The text is still listed, yet no missing subkey is created and no url1 value
				// lands on the hive root.
				Assert.Equal(new object[] { "http://c/" }, combo.Items.Cast<object>());
				Assert.Null(Registry.CurrentUser.OpenSubKey(Key + @"\Missing"));
				Assert.Null(Registry.CurrentUser.GetValue("url1"));
			}
		}
	}
}
