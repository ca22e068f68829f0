/*
 * SvgCommands is a typed wrapper over CollectionBase that holds ISvgCommand entries. It finds an
 * entry by name through each command's isNamed and returns the first match, or null if none
 * matches.
 */
using System;
using System.Collections;

namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Summary description for SvgCommands.
	/// </summary>
	public class SvgCommands : System.Collections.CollectionBase
	{
		public int Add(ISvgCommand cmd)
		{
			return this.InnerList.Add(cmd);
		}

		public void AddRange(ISvgCommand[] cmds)
		{
			this.InnerList.AddRange(cmds);
		}

		public void Remove(ISvgCommand cmd)
		{
			this.InnerList.Remove(cmd);
		}

		public void RemoveAt(int index)
		{
			this.InnerList.RemoveAt(index);
		}


		public bool Contains(ISvgCommand cmd)
		{
			return this.InnerList.Contains(cmd);
		}


		public bool Contains(string Name)
		{
			return (this[Name] != null);
		}
     
		/// <summary>
		/// Scans in insertion order and stops at the first command whose isNamed returns true. The
		/// meaning of a match is up to each command.
		/// </summary>
		public ISvgCommand this[string Name] 
		{
			get
			{
				for (int i = 0; i < this.InnerList.Count; i++)
				{
					if (((ISvgCommand)InnerList[i]).isNamed(Name))
						return (ISvgCommand)this.InnerList[i];
				}
				return null;
			}
		}


		public ISvgCommand this[int index]
		{
			get { return (ISvgCommand)this.InnerList[index]; }
			set { this.InnerList[index] = value; }
		}
	}
}
