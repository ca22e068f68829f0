/*
 * Converts a native NsuSummary struct into a DormebexSummary object tree, the reverse direction of
 * NsuWrapperRead. WriteSummary copies the tag and then calls writeViews, writeSections or
 * writeLists for each group whose count is positive. Each of these walks its element array and
 * copies the name, tag and attributes into a new managed node. It then uses the element's nue_flag
 * either to build a leaf holding file lists through wrFiles or to recurse into the element's child
 * collection.
 */
using System;
using Dormebex.BIMTypes;

class NsuWrapperWrite
{
	/// <summary>
	/// These helpers are reused for every node of every call, and all the methods assume the
	/// constructor has set both.
	/// </summary>
	NbsWrapperFiles  wrFiles;
	NbsWrapperAttributes wrAttributes;
	
	public NsuWrapperWrite ()
	{
		wrFiles = new NbsWrapperFiles();
		wrAttributes  = new NbsWrapperAttributes();
	}

	public unsafe Int32 WriteSummary (NsuSummary * nem_node , DormebexSummary bimSummary)
	{
		// The tag is always copied, but a group with a count of zero or less leaves its property
		// unassigned rather than set to an empty collection.
		bimSummary.NodeID = NbsModule.GetString(nem_node->nsu_tag);
		if(nem_node->nsu_views.aii_count > 0)
			bimSummary.ViewNodes = writeViews(&(nem_node->nsu_views));
		if(nem_node->nsu_sections.aii_count > 0)
			bimSummary.SectionNodes = writeSections(&(nem_node->nsu_sections));
		if(nem_node->nsu_lists.aii_count > 0)
			bimSummary.ListNodes = writeLists(&(nem_node->nsu_lists));
		
		return 0;
		
	}
	
	/// <summary>
	/// Works depth-first: a list node's children are fully converted before its next sibling, so
	/// nesting depth sets recursion depth. Recursive calls skip the count check that WriteSummary
	/// does, so an empty child collection yields an NSUM_ListNodes with a zero-length array.
	/// </summary>
	unsafe NSUM_ListNodes writeLists(NsuLists *nemLists)
	{
		NsuListElement * listElement;
		NSUM_ListLeaf listLeaf;
		NSUM_ListNode listNode;
		Int32 i;
		
		NSUM_ListNodes bimLists = new NSUM_ListNodes();
		
		bimLists.ListNode = new NSUM_ListNode[nemLists->aii_count];
		
		for(i=0;i<nemLists->aii_count;i++)
		{
			listNode = new NSUM_ListNode();
			// The offset i is applied in units of aip_elements' own pointee type before the cast,
			// so i = 2 reaches the third element of that array.
			listElement = (NsuListElement *)(nemLists->aip_elements + i);
			
			writeListAttributes(listNode,(NbsUserDefinedAttributes * )&(listElement->nue_userDefAttribList), 
					(NbsDormerioAttributes * ) & (listElement->nue_dormerioAttribList),
					(NbsInternalAttributes *)&(listElement->nue_internAttribList)); 
			
			listNode.Name = NbsModule.GetString(listElement->nue_properties.anp_name);
			listNode.NodeID = NbsModule.GetString(listElement->nue_properties.anp_tag);
			// Any flag other than listLeaf is treated as a node, and the same address is then read
			// as NsuListLeaf or as NsuListNode according to this flag.
			if(listElement->nue_flag == (Int32)AnmNodeType.listLeaf)
			{
				listLeaf = new NSUM_ListLeaf();
				listLeaf.ConfigurationDirectory = NbsModule.GetString(((NsuListLeaf *)listElement)->nue_configDirectory);
				listLeaf.ConfigurationFile = NbsModule.GetString(((NsuListLeaf *)listElement)->nue_configFile);
				listLeaf.ConfigurationList = NbsModule.GetString(((NsuListLeaf *)listElement)->nue_configList);
				// Source is created only when at least one file is present, so a leaf with no
				// sources leaves Source unassigned.
				if(((NsuListLeaf *)listElement)->nue_sources.nfi_count > 0)
				{
					listLeaf.Source = new NBS_Files();
					wrFiles.writeFiles(listLeaf.Source, &(((NsuListLeaf * ) listElement)->nue_sources));
				}
				listNode.Item = listLeaf;
				
			}
			else // list node
			{
				listNode.Item = writeLists(((NsuListNode *) listElement)->nue_members);
				
			}
			// Slot i of the output holds element i of the input, which keeps the native order.
			bimLists.ListNode[i] = listNode;
		}
		return bimLists;
		
	}
	
	/// <summary>
	/// Attributes is created only if at least one of the three lists has a count of 1 or more, and
	/// then all three writers run. For counts 0, 2 and 0 this still gives one NBS_Attributes and
	/// three writer calls.
	/// </summary>
	unsafe void writeListAttributes(NSUM_ListNode bimNode, NbsUserDefinedAttributes * userAttribs, NbsDormerioAttributes * dormerioAttribs, NbsInternalAttributes * internalAttribs)
	{
		if(dormerioAttribs->naa_count >= 1 || internalAttribs->nia_count >= 1 || 
		   userAttribs->nda_count >= 1)
		{	
			bimNode.Attributes = new NBS_Attributes();
			
			wrAttributes.writeUserDefinedAttributes(bimNode.Attributes, userAttribs);
			
			wrAttributes.writeDormerioAttributes(bimNode.Attributes, dormerioAttribs);
			
			wrAttributes.writeInternalAttributes(bimNode.Attributes, internalAttribs);
			
		}
	}
	
	/// <summary>
	/// Follows the same traversal as writeLists, except that a sectLeaf carries only
	/// nse_destinations and the child pointer is nsn_subElements.
	/// </summary>
	unsafe NSUM_SectionNodes writeSections(NsuSections *nemSections)
	{
		NsuSectionElement * sectionElement;
		NSUM_SectionNode sectionNode;
		Int32 i;
		NSUM_SectionLeaf sectionLeaf;
		
		NSUM_SectionNodes bimSections = new NSUM_SectionNodes();
		
		bimSections.SectionNode = new NSUM_SectionNode[nemSections->aii_count];
	
		for(i=0;i<nemSections->aii_count;i++)
		{
			sectionNode = new NSUM_SectionNode();
			sectionElement = (NsuSectionElement *)(nemSections->aip_elements + i);
			
			writeSectionAttributes(sectionNode, (NbsUserDefinedAttributes * )&(sectionElement->nue_userDefAttribList), 
					(NbsDormerioAttributes * ) & (sectionElement->nue_dormerioAttribList),
					(NbsInternalAttributes *)&(sectionElement->nue_internAttribList)); 
			
			sectionNode.Name = NbsModule.GetString(sectionElement->nue_properties.anp_name);
			sectionNode.NodeID = NbsModule.GetString(sectionElement->nue_properties.anp_tag);
			if(sectionElement->nue_flag == (Int32)AnmNodeType.sectLeaf)
			{
				sectionLeaf = new NSUM_SectionLeaf();
				if(((NsuSectionLeaf *)sectionElement)->nse_destinations.nfi_count > 0)
				{
					sectionLeaf.Destination = new NBS_Files();
					wrFiles.writeFiles(sectionLeaf.Destination, &(((NsuSectionLeaf * ) sectionElement)->nse_destinations));
				}
				sectionNode.Item = sectionLeaf;
				
			}
			else // section node
			{
				sectionNode.Item = writeSections(((NsuSectionNode * ) sectionElement)->nsn_subElements);
				
			}
			bimSections.SectionNode[i] = sectionNode;
		}
		return bimSections;
		
	}
	
	/// <summary>
	/// Applies the same rule as writeListAttributes, but takes an NSUM_SectionNode as its target.
	/// </summary>
	unsafe void writeSectionAttributes(NSUM_SectionNode bimNode, NbsUserDefinedAttributes * userAttribs, NbsDormerioAttributes * dormerioAttribs, NbsInternalAttributes * internalAttribs)
	{
		if(dormerioAttribs->naa_count >= 1 || internalAttribs->nia_count >= 1 || 
		   userAttribs->nda_count >= 1)
		{	
			bimNode.Attributes = new NBS_Attributes();
			
			wrAttributes.writeUserDefinedAttributes(bimNode.Attributes, userAttribs);
			
			wrAttributes.writeDormerioAttributes(bimNode.Attributes, dormerioAttribs);
			
			wrAttributes.writeInternalAttributes(bimNode.Attributes, internalAttribs);
			
		}
	}
	
	
	
	/// <summary>
	/// Follows the same pattern for views: a viewLeaf becomes a leaf with nvl_destinations, and any
	/// other flag recurses through nvn_subElements.
	/// </summary>
	unsafe NSUM_ViewNodes writeViews(NsuViews *nemViews)
	{
		NsuViewElement * viewElement;
		NSUM_ViewNode viewNode;
		Int32 i;
		NSUM_ViewLeaf viewLeaf;
		
		NSUM_ViewNodes bimViews = new NSUM_ViewNodes();
		
		bimViews.ViewNode = new NSUM_ViewNode[nemViews->aii_count];
	
		for(i=0;i<nemViews->aii_count;i++)
		{
			viewNode = new NSUM_ViewNode();
			viewElement = (NsuViewElement *)(nemViews->aip_elements + i);
			
			writeViewAttributes(viewNode, (NbsUserDefinedAttributes * )&(viewElement->nue_userDefAttribList), 
					(NbsDormerioAttributes * ) & (viewElement->nue_dormerioAttribList),
					(NbsInternalAttributes *)&(viewElement->nue_internAttribList)); 
			
			viewNode.Name = NbsModule.GetString(viewElement->nue_properties.anp_name);
			viewNode.NodeID = NbsModule.GetString(viewElement->nue_properties.anp_tag);
			if(viewElement->nue_flag == (Int32)AnmNodeType.viewLeaf)
			{
				viewLeaf = new NSUM_ViewLeaf();
				if(((NsuViewLeaf *)viewElement)->nvl_destinations.nfi_count > 0)
				{
					viewLeaf.Destination = new NBS_Files();
					wrFiles.writeFiles(viewLeaf.Destination, &(((NsuViewLeaf * ) viewElement)->nvl_destinations));
				}
				viewNode.Item = viewLeaf;
				
			}
			else // view node
			{
				viewNode.Item = writeViews(((NsuViewNode * ) viewElement)->nvn_subElements);
				
			}
			bimViews.ViewNode[i] = viewNode;
		}
		return bimViews;
		
	}
	
	/// <summary>
	/// Applies the same rule as writeListAttributes, but takes an NSUM_ViewNode as its target.
	/// </summary>
	unsafe void writeViewAttributes(NSUM_ViewNode bimNode, NbsUserDefinedAttributes * userAttribs, NbsDormerioAttributes * dormerioAttribs, NbsInternalAttributes * internalAttribs)
	{
		if(dormerioAttribs->naa_count >= 1 || internalAttribs->nia_count >= 1 || 
		   userAttribs->nda_count >= 1)
		{	
			bimNode.Attributes = new NBS_Attributes();
			
			wrAttributes.writeUserDefinedAttributes(bimNode.Attributes, userAttribs);
			
			wrAttributes.writeDormerioAttributes(bimNode.Attributes, dormerioAttribs);
			
			wrAttributes.writeInternalAttributes(bimNode.Attributes, internalAttribs);
			
		}
	}

	
}
