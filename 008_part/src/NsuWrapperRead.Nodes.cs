// The rest of NsuWrapperRead: readViews, readLists and readSections, which readSummary calls to
// build the native views, lists and sections of a summary from the XML model; the reverse of
// NsuWrapperWrite's writeViews, writeLists and writeSections. setNbsString comes from the base class
// NbsModule. The host's library is not rebuilt, so the native calls work only inside the host.
using System;
using Dormebex.BIMTypes;

partial class NsuWrapperRead : NbsModule
{
	/// <summary>
	/// Adds one native view per XML view, in array order: a leaf with its destination files, or a
	/// node whose views are read recursively; then its tag and attributes. Always returns 0.
	/// </summary>
	unsafe Int32 readViews(NsuViews *nemViews, NSUM_ViewNodes bimViews)
	{
		if(bimViews.ViewNode == null)
			return 0;
		foreach(NSUM_ViewNode viewNode in bimViews.ViewNode)
		{
			NsuViewElement * viewElement = null;
			sbyte * name = Module1.convertStringToLPCTSTR(viewNode.Name);
			if(viewNode.Item is NSUM_ViewLeaf)
			{
				NsuViewLeaf * viewLeaf = (NsuViewLeaf *)Module1.@new((uint)sizeof(NsuViewLeaf));
				if(viewLeaf != null)
				{
					viewLeaf = Module1.ConstructViewLeaf(viewLeaf, name);
					wrFiles.readFiles(Module1.GetViewLeafFiles(viewLeaf), ((NSUM_ViewLeaf)viewNode.Item).Destination);
					viewElement = (NsuViewElement *)viewLeaf;
				}
			}
			else // view node
			{
				NsuViewNode * viewNodeElement = (NsuViewNode *)Module1.@new((uint)sizeof(NsuViewNode));
				if(viewNodeElement != null)
				{
					viewNodeElement = Module1.ConstructViewNode(viewNodeElement, name);
					if(viewNode.Item != null)
						readViews(Module1.GetViewNodeViews(viewNodeElement), (NSUM_ViewNodes)viewNode.Item);
					viewElement = (NsuViewElement *)viewNodeElement;
				}
			}
			if(viewElement != null)
			{
				setNbsString(&(viewElement->nue_properties.anp_tag), viewNode.NodeID);
				wrAttributes.readAttributes(&(viewElement->nue_dormerioAttribList), &(viewElement->nue_userDefAttribList),
					&(viewElement->nue_internAttribList), viewNode.Attributes);
				Module1.AddView(nemViews, viewElement);
			}
			Module1.delete(name);
		}
		return 0;
	}

	/// <summary>
	/// Adds one native list per XML list, in array order: a leaf with its configuration and source
	/// files, or a node whose lists are read recursively; then its tag and attributes. Always
	/// returns 0.
	/// </summary>
	unsafe Int32 readLists(NsuLists *nemLists, NSUM_ListNodes bimLists)
	{
		if(bimLists.ListNode == null)
			return 0;
		foreach(NSUM_ListNode listNode in bimLists.ListNode)
		{
			NsuListElement * listElement = null;
			sbyte * name = Module1.convertStringToLPCTSTR(listNode.Name);
			if(listNode.Item is NSUM_ListLeaf)
			{
				NSUM_ListLeaf bimLeaf = (NSUM_ListLeaf)listNode.Item;
				NsuListLeaf * listLeaf = (NsuListLeaf *)Module1.@new((uint)sizeof(NsuListLeaf));
				if(listLeaf != null)
				{
					listLeaf = Module1.ConstructListLeaf(listLeaf, name);
					setNbsString(&(listLeaf->nue_configDirectory), bimLeaf.ConfigurationDirectory);
					setNbsString(&(listLeaf->nue_configFile), bimLeaf.ConfigurationFile);
					setNbsString(&(listLeaf->nue_configList), bimLeaf.ConfigurationList);
					wrFiles.readFiles(&(listLeaf->nue_sources), bimLeaf.Source);
					listElement = (NsuListElement *)listLeaf;
				}
			}
			else // list node
			{
				NsuListNode * listNodeElement = (NsuListNode *)Module1.@new((uint)sizeof(NsuListNode));
				if(listNodeElement != null)
				{
					listNodeElement = Module1.ConstructListNode(listNodeElement, name);
					if(listNode.Item != null)
						readLists(listNodeElement->nue_members, (NSUM_ListNodes)listNode.Item);
					listElement = (NsuListElement *)listNodeElement;
				}
			}
			if(listElement != null)
			{
				setNbsString(&(listElement->nue_properties.anp_tag), listNode.NodeID);
				wrAttributes.readAttributes(&(listElement->nue_dormerioAttribList), &(listElement->nue_userDefAttribList),
					&(listElement->nue_internAttribList), listNode.Attributes);
				Module1.AddList(nemLists, listElement);
			}
			Module1.delete(name);
		}
		return 0;
	}

	/// <summary>
	/// Adds one native section per XML section, in array order: a leaf with its destination files,
	/// or a node whose sections are read recursively; then its tag and attributes. Always returns 0.
	/// </summary>
	unsafe Int32 readSections(NsuSections *nemSections, NSUM_SectionNodes bimSections)
	{
		if(bimSections.SectionNode == null)
			return 0;
		foreach(NSUM_SectionNode sectionNode in bimSections.SectionNode)
		{
			NsuSectionElement * sectionElement = null;
			sbyte * name = Module1.convertStringToLPCTSTR(sectionNode.Name);
			if(sectionNode.Item is NSUM_SectionLeaf)
			{
				NsuSectionLeaf * sectionLeaf = (NsuSectionLeaf *)Module1.@new((uint)sizeof(NsuSectionLeaf));
				if(sectionLeaf != null)
				{
					sectionLeaf = Module1.ConstructSectionLeaf(sectionLeaf, name);
					wrFiles.readFiles(Module1.GetSectionLeafFiles(sectionLeaf), ((NSUM_SectionLeaf)sectionNode.Item).Destination);
					sectionElement = (NsuSectionElement *)sectionLeaf;
				}
			}
			else // section node
			{
				NsuSectionNode * sectionNodeElement = (NsuSectionNode *)Module1.@new((uint)sizeof(NsuSectionNode));
				if(sectionNodeElement != null)
				{
					sectionNodeElement = Module1.ConstructSectionNode(sectionNodeElement, name);
					if(sectionNode.Item != null)
						readSections(Module1.GetSectionNodeSections(sectionNodeElement), (NSUM_SectionNodes)sectionNode.Item);
					sectionElement = (NsuSectionElement *)sectionNodeElement;
				}
			}
			if(sectionElement != null)
			{
				setNbsString(&(sectionElement->nue_properties.anp_tag), sectionNode.NodeID);
				wrAttributes.readAttributes(&(sectionElement->nue_dormerioAttribList), &(sectionElement->nue_userDefAttribList),
					&(sectionElement->nue_internAttribList), sectionNode.Attributes);
				Module1.AddSection(nemSections, sectionElement);
			}
			Module1.delete(name);
		}
		return 0;
	}
}
