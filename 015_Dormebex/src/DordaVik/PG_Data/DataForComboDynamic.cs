/*
 * Holds the data for one dynamic combo box: values stored by key, an optional image table, and the
 * bitmap size used for image entries. Because a Hashtable keeps no order, AddItemToStringList also
 * records each new key in an array, and StringListToArray walks that array so values come back in
 * the order they were first added, as one typed array.
 */
using System;
using System.Collections;

namespace Dormebex.DordaVik.PG_Data
{
	public class DataForComboDynamic
	{
		// liste nimmt Double, Integer oder String entgegen
		Hashtable m_htStringList;
		Hashtable m_htImageList;

		/// <summary>
		/// Keys in the order they were first added; replacing the value of an existing key leaves
		/// its position unchanged.
		/// </summary>
		string [] m_sKeyList;

		/// <summary>
		/// Both sizes stay -1 until set, which callers read as "no size given".
		/// </summary>
		int m_nBitmapX;
		int m_nBitmapY;

		public Hashtable ComboStringList
		{
			get
			{
				return m_htStringList;
			}
		}

		public Hashtable ComboImageList
		{
			get
			{
				return m_htImageList;
			}
		}

		public int BitmapX
		{
			get
			{
				return m_nBitmapX;
			}
			set
			{
				m_nBitmapX = value;
			}
		}

		public int BitmapY
		{
			get
			{
				return m_nBitmapY;
			}
			set
			{
				m_nBitmapY = value;
			}
		}

		// BitmapX und BitmapY werden für die Bildgröße des ImageListCombos verwendet. Die Angaben sind notwendig.
		//*************************************************
		public DataForComboDynamic()
		{
			 m_htStringList = new Hashtable()		;
			 m_htImageList = new Hashtable();
			 m_sKeyList = null;
			 m_nBitmapX = -1;
			 m_nBitmapY = -1;
		}

		//*************************************************
		public int AddItemToStringList( string key, object inhalt )
		{
			int ret = 0;
			// Returns 0 when the key is new and 1 when an existing value was replaced.
			if( m_htStringList.ContainsKey( key ) == false )
			{
				m_htStringList.Add( key, inhalt );

				if( m_sKeyList == null )
				{
					m_sKeyList = new string[1];
				}
				else
				{
					// Grows the key array by exactly one slot by copying it, so each new key costs
					// a copy of all earlier keys.
					string[] temp = new string[m_sKeyList.Length];
					System.Array.Copy( m_sKeyList, temp, m_sKeyList.Length);
					m_sKeyList = new string[temp.Length+1];
					System.Array.Copy( temp, m_sKeyList, temp.Length );
				}
				m_sKeyList[m_sKeyList.Length-1] = key;
			}
			else
			{
				m_htStringList.Remove( key );
				m_htStringList.Add( key, inhalt );
				ret = 1;
			}
			return ret;

		}

		// liefert Double, Integer oder String Array 
		//*************************************************
		public object StringListToArray()
		{
			string[] strArray;
			double[] dArray = null;
			int[] iArray = null;

			strArray = new string[m_htStringList.Count];
			dArray = new double[m_htStringList.Count];
			iArray = new int[m_htStringList.Count];

			IDictionaryEnumerator en = m_htStringList.GetEnumerator();
			int iStr = 0;
			int iInt = 0;
			int iDouble = 0;

			for( int i = 0; m_sKeyList != null && i < m_sKeyList.Length; i++ )
			{
				// A key in the order array always has an entry, because keys are only added here
				// together with their value.
				object obj = m_htStringList[m_sKeyList[i]];

				if( obj is double )
				{
					dArray[iDouble] = (double)obj;
					strArray[iStr] = obj.ToString();
					iDouble++;
				}
				else if( obj is string )
				{
					strArray[iStr] = (string)obj;
				}
				else if( obj is int )
				{
					iArray[iInt] = (int)obj;
					strArray[iStr] = obj.ToString();
					iInt++;
				}
				else
				{
					// Any value that is not a double, string or int makes the whole result null.
					return null;
				}
				iStr++;
			}

			// Picks the result type: all ints gives int[], all doubles gives double[], and any
			// other mix of these three types gives the string forms. For example {1, 2.5, "a"}
			// leaves iInt 1, iDouble 1, iStr 3, so it returns {"1", "2.5", "a"}. An empty list
			// returns an empty int[], because iInt 0 equals Count 0.
			if( iInt == m_htStringList.Count )
				return iArray;
			else if( iDouble == m_htStringList.Count )
				return dArray;
			else if( iStr == m_htStringList.Count )
				return strArray;

			return null;
		}

		//*************************************************
		public int AddItemToImageList( string key, object inhalt )
		{
			int ret = 0;
			// Same replace rule and return codes as AddItemToStringList, but no key order is kept
			// for images.
			if( m_htImageList.ContainsKey( key ) == false )
			{
				m_htImageList.Add( key, inhalt );
			}
			else
			{
				m_htImageList.Remove( key );
				m_htImageList.Add( key, inhalt );
				ret = 1;
			}
			return ret;
		}
	}
}
