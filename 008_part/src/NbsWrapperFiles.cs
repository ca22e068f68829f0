/*
 * Moves file and document lists between the managed NBS_Files object and native Nbs collections.
 * The read methods add each managed file ID or document path to a native collection, and do
 * nothing when the object or its array is null. The write methods size a managed array from the
 * native count and fill it entry by entry.
 */
using System.Runtime.InteropServices;
using ObvoNia_BIM_BuildingStructure;

partial class NbsWrapperFiles
{
	public unsafe int readFiles(NbsFiles* nemFiles, Dormebex.BIMTypes.NBS_Files bimFiles)
	{
		// A null bimFiles and a null File array are both treated as empty input and return 0, the
		// same value as success.
		if (bimFiles == null) return 0;
		if (bimFiles.File == null) return 0;
		foreach (Dormebex.BIMTypes.NBS_File file in bimFiles.File)
		{
			NbsExport_Files_addFile(nemFiles, file.ID);
		}
		return 0;
	}

	public unsafe int readDocuments(NbsDocuments* nemDocuments, Dormebex.BIMTypes.NBS_Files bimFiles)
	{
		if (bimFiles == null) 
			return 0;
		if (bimFiles.Document == null) 
			return 0;

		foreach (Dormebex.BIMTypes.NBS_Document document in bimFiles.Document)
		{
			NbsString* docName	= new_NbsString();
			readDocName(docName, document.Path);
			NbsExport_Files_addDocument(nemDocuments, docName);
		}
		return 0;
	}

	public unsafe void writeFiles(Dormebex.BIMTypes.NBS_Files bimFiles, NbsFiles* nem_files)
	{
        // File IDs are assigned straight from the native getter with no buffer copy. When the
        // count is 0 or less, File is left as it was.
        if (NbsImport_Files_getFileCount(nem_files) > 0)
        {
			bimFiles.File = new Dormebex.BIMTypes.NBS_File[NbsImport_Files_getFileCount(nem_files)];

            for (int i = 0; i < NbsImport_Files_getFileCount(nem_files); ++i)
            {
				bimFiles.File[i] = new Dormebex.BIMTypes.NBS_File();
				bimFiles.File[i].ID = NbsImport_Files_getFile(nem_files, i);
			}
		}
	}

	public unsafe void writeDocuments(Dormebex.BIMTypes.NBS_Files bimFiles, NbsDocuments* nem_documents)
	{
        if (NbsImport_Files_getDocCount(nem_documents) > 0)
        {
			bimFiles.Document = new Dormebex.BIMTypes.NBS_Document[NbsImport_Files_getDocCount(nem_documents)];
            for (int i = 0; i < NbsImport_Files_getDocCount(nem_documents); ++i)
            {
				bimFiles.Document[i] = new Dormebex.BIMTypes.NBS_Document();
				NbsString *pStr = NbsImport_Files_getDoc(nem_documents, i);
				// A path of 10 chars needs (10 + 1) * 2 = 22 bytes: two per UTF-16 char plus the
				// zero char at which new string(char*) stops.
				char *pChar = (char*)Marshal.AllocHGlobal((NbsString_length(pStr) + 1) * 2).ToPointer();
				NbsString_copyToBuffer(pStr, pChar);

				string sChar = new string(pChar);
				Marshal.FreeHGlobal(new System.IntPtr(pChar));
				bimFiles.Document[i].Path = sChar;
			}
		}
	}

	private unsafe string writeDocName(NbsString* docName)
	{
		char *pChar = (char*)Marshal.AllocHGlobal((NbsString_length(docName) + 1) * 2).ToPointer();
		NbsString_copyToBuffer(docName, pChar);
		string sName = new string(pChar);
		Marshal.FreeHGlobal(new System.IntPtr(pChar));
		return sName;
	}
}
