/*
 * Fills a native NsuSummary struct from a DormebexSummary object. The node ID goes into nsu_tag,
 * and then each view, list and section group that is present is passed, with the address of its
 * matching struct field, to its own read helper.
 */
using System;
using Dormebex.BIMTypes;

partial class NsuWrapperRead
{
	NbsWrapperFiles wrFiles;
	NbsWrapperAttributes wrAttributes;
	Int32 m_verTest;
	
	public NsuWrapperRead ()
	{
		wrFiles = new NbsWrapperFiles();
		wrAttributes  = new NbsWrapperAttributes();
		m_verTest = 1;
	}
	
	public unsafe Int32 readSummary(NsuSummary *nsuSummary, DormebexSummary bimNode)
	{
		NSUM_ViewNodes viewNodes;
		NSUM_ListNodes listNodes;
		NSUM_SectionNodes sectionNodes;
		
		viewNodes = bimNode.ViewNodes;
		listNodes = bimNode.ListNodes;
		sectionNodes = bimNode.SectionNodes;
		
		setNbsString(&(nsuSummary->nsu_tag), bimNode.NodeID);
		
		// Groups that are null are skipped, so their struct fields keep whatever the caller put
		// there.
		if(viewNodes != null)
			readViews(&(nsuSummary->nsu_views), viewNodes);
		if(listNodes != null)
			readLists(&(nsuSummary->nsu_lists), listNodes);
		if(sectionNodes != null)
			readSections(&(nsuSummary->nsu_sections), sectionNodes);

		return 0;
		
	}
	
	
}
