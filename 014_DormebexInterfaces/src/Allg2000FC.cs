using System;
using System.Text;
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
	/// <summary>
	/// Interface zu Allg2000FC
	/// </summary>
	public class Allg2000FC
	{
		private const string Allg2000FC_DLL = "NemAll_IFW_General.dll";

		#region private Dynamic Link Libary
		/// <summary>
		/// The entry points are C++ mangled names, so each one binds a specific native overload.
		/// The signature must match exactly.
		/// </summary>
		[DllImport(Allg2000FC_DLL, EntryPoint = "?SendFunctionMessage@@YA_NW4eFunctionMessage@@J_NHNPAD@Z", CallingConvention = CallingConvention.Cdecl)] // SendFunctionMessage(FM_WIN_FORM_OK, 0, false, 0)
		[return: MarshalAs(UnmanagedType.I1)]
		public static extern bool SendFunctionMessage(int eFunctionMessage, int idd, bool bWert, int iWert, double dWert, StringBuilder sWert);

		[DllImport(Allg2000FC_DLL, EntryPoint = "?SendFunctionMessage@@YA_NW4eFunctionMessage@@J@Z", CallingConvention = CallingConvention.Cdecl)] // SendFunctionMessage(FM_DLG_OK)
		[return: MarshalAs(UnmanagedType.I1)]
		public static extern bool SendFunctionMessage_Ex(int eFunctionMessage, int idd); 
		#endregion


		/// <summary>
		/// Mapping SendFunctionMessage(FM_1_INT_PARAM, 0, (double)chk.Checked) für den Aufruf zum Auslösen der DLG-Notifikation
		/// </summary>
		/// <param name="eFunctionMessage">FM_CONTROL = 35 </br>
		/// FM_DLG_OK = 37 </br>
		/// FM_DLG_CANCEL = 38 </br>
		/// FM_WIN_FORM_CONTROL = 42 </br>
		/// FM_LAST = 1000000  </param>
		/// <param name="idd"> ControlID</param>
		/// <returns>Success of operation</returns>
		public static bool SendFunctionMessage(int eFunctionMessage, int idd)
		{
			bool bIsSendOK = false;
			// A non-empty string object is passed so the native side receives a real C string and
			// not a null pointer.
			StringBuilder sWNull1 = new StringBuilder("default");

			// Any message not listed, including FM_LAST, is not sent, and the result is false.
			switch (eFunctionMessage)
			{
				case (int)Allg2000FC.eFunctionMessage.FM_DLG_OK:				bIsSendOK = SendFunctionMessage_Ex(eFunctionMessage, idd); break;
				case (int)Allg2000FC.eFunctionMessage.FM_DLG_CANCEL:			bIsSendOK = SendFunctionMessage_Ex(eFunctionMessage, idd); break;
				case (int)Allg2000FC.eFunctionMessage.FM_CONTROL:				bIsSendOK = SendFunctionMessage_Ex(eFunctionMessage, idd); break;
				// Only FM_WIN_FORM_CONTROL uses the full overload. Its extra arguments are fixed
				// to false, 0, 0 and the placeholder text.
				case (int)Allg2000FC.eFunctionMessage.FM_WIN_FORM_CONTROL:		bIsSendOK = SendFunctionMessage(eFunctionMessage, idd, false, 0, 0, sWNull1); break; //! Dormerio benötigt hier mindestens einen C-String
			}
			return bIsSendOK;
		}


		/// <summary>
		/// Aufruf-Reduzierung in Allg2000FC.DLL
		/// </summary>
		public enum eFunctionMessage
		{
			/// <summary>
			/// These numbers are sent as raw ints and must equal the native message values.
			/// </summary>
			FM_CONTROL = 35, 
			FM_DLG_OK = 37,
			FM_DLG_CANCEL = 38,
			FM_WIN_FORM_CONTROL = 42,
			FM_LAST = 1000000
		};
	}
}
