/*
 * Extends the WinForms TreeNode with four integer values kept alongside the node's text and image
 * indices; TreeViewElement finds nodes by Tn_AktiveEing and reads Tn_SchnellEing of the selected
 * node.
 */
using System.Windows.Forms;

namespace Dormebex.BeltaNo.Objects
{
	public class FBG_TreeNode : TreeNode
	{
		private int tn_AktiveEing;	// tn.dynaproperty.AktiveEing
		private int tn_schnelleing;	// tn.dynaproperty.SchnellEing
		private int tn_okcanIdent;
		private int tn_aktkartIdent;

		/// <summary>
		/// typ becomes Tn_AktiveEing and sche becomes Tn_SchnellEing; text and the two image
		/// indices go to the TreeNode base constructor.
		/// </summary>
		public FBG_TreeNode(int typ, string text, int imageind, int selimageind, int sche, int tnokcan, int tnaktkart) :
								base(text, imageind, selimageind)
		{
			this.tn_AktiveEing = typ;
			this.tn_schnelleing = sche;
			this.tn_okcanIdent = tnokcan;
			this.tn_aktkartIdent = tnaktkart;
		}

		public int Tn_AktiveEing
		{
			get{ return this.tn_AktiveEing; }
			set{ this.tn_AktiveEing = value; }
		}
		public int Tn_SchnellEing
		{
			get{ return this.tn_schnelleing; }
			set{ this.tn_schnelleing = value; }
		}
		public int Tn_OkCanIdent
		{
			get{ return this.tn_okcanIdent; }
			set{ this.tn_okcanIdent = value; }
		}
		public int Tn_AktKartIdent
		{
			get{ return this.tn_aktkartIdent; }
			set{ this.tn_aktkartIdent = value; }
		}
	} // ending class FBG_TreeNode
}  // ending namespace Dormebex.BeltaNo.Objects
