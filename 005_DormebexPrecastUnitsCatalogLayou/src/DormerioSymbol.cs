/*
 * Stores a symbol reference for the property grid as a file number and an entry number, shown
 * together as "file/entry". Each number has two rows over one field: a plain integer row and a
 * picker row with its own converter and editor. The constructor shows one row of each pair
 * depending on whether mallpl.IsDormerioStartDone() reports true. Changing the file through the
 * picker row resets the entry to 0.
 */
namespace Dormebex.PrecastUnits.Catalog.Layout
{
	using System;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Drawing.Design;
	
	using Dormebex.Interfaces;
	using Dormebex.PropertyGrid.Descriptor;
	using Dormebex.PropertyGrid.Attribut;
	using Dormebex.TypeConverters;
	using Dormebex.UITypeEditors;
	using Dormebex.PropertyGrid.Commands;

	[TypeConverter(typeof(Converter_DormerioSymbol))]
	public class DormerioSymbol : DynamicTypeDescriptor, IEnumeration
	{

#region Attribute

		private int m_File;
		[PropertyOrder(1),
			GlobalizedProperty(DisplayNameId="9700343_1", DescriptionId="9700343_2")]
		public int File
		{
			get
			{
				return m_File;
			}
			set
			{
				m_File = value;
			}
		}
		[PropertyOrder(2),
		TypeConverter(typeof(Converter_SymbolFile)), Editor(typeof(Editor_SymbolFile), typeof(UITypeEditor)), 
			GlobalizedProperty(DisplayNameId="9700343_1", DescriptionId="9700343_2")]
		public int FileDormerio
		{
			get
			{
				return m_File;
			}
			set
			{
				// Only an actual change of file clears the entry; the plain File setter keeps the
				// entry as it is.
				if (m_File != value)
				{
					m_File = value;
					m_Entry = 0;
				}
			}
		}

		private int m_Entry;
		[PropertyOrder(3),
			GlobalizedProperty(DisplayNameId="9700424_1", DescriptionId="9700424_2")]
		public int Entry
		{
			get
			{
				return m_Entry;
			}
			set
			{
				m_Entry = value;
			}
		}
		[PropertyOrder(4),
			GlobalizedProperty(DisplayNameId="9700424_1", DescriptionId="9700424_2"),
			TypeConverter(typeof(Converter_SymbolEntry)), Editor(typeof(Editor_SymbolEntry), typeof(UITypeEditor))]
		public int EntryDormerio
		{
			get
			{
				return m_Entry;
			}
			set
			{
				m_Entry = value;
			}
		}
		
		/// <summary>
		/// Both methods are virtual so subtypes can report another path or file number; here the
		/// path is fixed and the file is the stored value.
		/// </summary>
		public virtual DormerioPath getDormerioPath()
		{
			return DormerioPath.Office;
		}
		public virtual int getFileNr()
		{
			return File;
		}

#endregion

		public DormerioSymbol()
		{
			bool bStartDone = mallpl.IsDormerioStartDone();

			ResourceManager = Resources.ResourceManager;
			
			// When the start is done, the plain rows get the flag pair that the picker rows get
			// otherwise, so exactly one row of each pair is in use.
			PropertyCommands.Add(new PropertyCommand("File", !bStartDone, bStartDone));
			PropertyCommands.Add(new PropertyCommand("FileDormerio", bStartDone, !bStartDone));
			PropertyCommands.Add(new PropertyCommand("Entry", !bStartDone, bStartDone));
			PropertyCommands.Add(new PropertyCommand("EntryDormerio", bStartDone, !bStartDone));

			// Range checks are attached only to the plain File and Entry names, not to the picker
			// rows.
			PropertyValidationCommands.Add(new PropertyValidationCommand("File",   true, 0, true, 67));
			PropertyValidationCommands.Add(new PropertyValidationCommand("Entry",  true, 0, true, 128));
		}
		public override string ToString()
		{
			// For example, file 12 and entry 5 give "12/5".
			return m_File.ToString() + "/" + m_Entry.ToString();
		}
	}
}
