/*
 * Copies a managed building-structure tree into native Nbs structures through Module1 calls, depth
 * first. readBuildingStructure fills the root's ID, files, documents, attributes and availability
 * flags, then hands each top-level child to readXmlNode. readXmlNode tries the typed readers in a
 * fixed order until one matches the child's exact runtime type. Each reader builds a native node
 * from temporary name and id strings, adds it to the parent's node collection, fills its
 * properties through readNbsNodeProperties and recurses into its children through readXmlNode. The
 * wrFiles and wrAttributes helpers do the file and attribute copying for the root and every node.
 * A node that cannot be built or added is recorded in m_error, which readBuildingStructure
 * returns, while the walk goes on with the next sibling.
 */
using Dormebex.BIMTypes;


partial class NbsWrapperRead
{
  ////////////////////////////////////////////////////////////////////////////
  /// private variables
	NbsWrapperFiles    wrFiles;
	/// <summary>
	/// Writes managed attributes into the three native attribute lists of the root or of a node.
	/// </summary>
	NbsWrapperAttributes wrAttributes;
	/// <summary>
	/// Starts at 0 and is set to 0x4b3 when a node cannot be built or added. Only the constructor
	/// resets it, so a second readBuildingStructure call on the same instance still reports a
	/// failure from an earlier call.
	/// </summary>
	int m_error;

  /////////////////////////////////////////////////////////////////////////////
  //Konstruktor
	public NbsWrapperRead()
	{
		wrFiles  = new NbsWrapperFiles();
		wrAttributes  = new NbsWrapperAttributes();
		m_error         = 0;
	}

	/// <summary>
	/// Fills the native root from bimNode and then every node below it. Returns m_error: 0x4b3 if
	/// any reader recorded a failure in this or an earlier call on the instance, otherwise 0.
	/// Exceptions from Module1 or the helpers are not caught here and reach the caller.
	/// </summary>
	public unsafe int readBuildingStructure( NbsBuildingStructure* nbsRoot, DormebexBuildingStructure bimNode ) {
		// The root ID is written from the managed NodeID before anything else.
		setNbsString(Module1.GetStructureId(nbsRoot), bimNode.NodeID);
		// The same bimNode.Files list goes to readFiles here and to readDocuments on the next
		// line, one call per native list.
		wrFiles.readFiles(Module1.GetStructureFiles(nbsRoot), bimNode.Files);
		wrFiles.readDocuments(Module1.GetStructureDocuments(nbsRoot), bimNode.Files);
		// Attributes are read only when present; all three native attribute lists are fetched and
		// passed in one call.
		if(bimNode.Attributes != null){
		  wrAttributes.readAttributes(Module1.GetStructureDormerioAttributes(nbsRoot), Module1.GetStructureUserDefinedAttributes(nbsRoot), Module1.GetStructureInternalAttributes(nbsRoot), bimNode.Attributes);
		}
		// The root uses the structure-level flag set in readBsAvailability, not the node-level set
		// in readNodeAvailability.
		readBsAvailability(nbsRoot, bimNode.Availability);
		// Item is null for a root without children; then only the root's own data is written.
		if(bimNode.Item != null){
		  foreach(NBS_BuildingStructureChildNode node in bimNode.Item.BuildingStructureChildNode){
		    // Every top-level child goes into the root's node collection; a child whose Item is
		    // null is dropped inside readXmlNode.
		    readXmlNode(Module1.GetStructureNodes(nbsRoot), node.Item);
		  }
		}
		return m_error;
	}
	
	/// <summary>
	/// Marks features of a native node unavailable. Each property of bimval that is false becomes
	/// one SetNodeUnavailable call with its fixed code; true properties cause no call, so nothing
	/// is ever set back to available. A null bimval leaves the node untouched. Example: AnyNode
	/// false and Files false, all others true, gives exactly two calls, with 0x1f5 and 0x1f7.
	/// </summary>
	unsafe void readNodeAvailability( NbsNode* node, NBS_Availability bimval ){
		if(bimval != null ) {
			if(bimval.AnyNode == false){
			  Module1.SetNodeUnavailable(node, 0x1f5);
			}
			if(bimval.Attributes == false){
			  Module1.SetNodeUnavailable(node, 0x1f6);
			}
			if(bimval.Files == false){
			  Module1.SetNodeUnavailable(node, 0x1f7);
			}
			if(bimval.UserDefinedNodes == false){
			  // The six hierarchy codes 0x2bd to 0x2c2 are the same ones readBsAvailability passes
			  // for the properties of the same names, so the two lists must be changed together.
			  Module1.SetNodeUnavailable(node, 0x2bd);
			}
			if(bimval.Site == false){
			  Module1.SetNodeUnavailable(node, 0x2be);
			}
			if(bimval.Construction == false){
			  Module1.SetNodeUnavailable(node, 0x2bf);
			}
			if(bimval.Building == false){
			  Module1.SetNodeUnavailable(node, 0x2c0);
			}
			if(bimval.Storey == false){
			  Module1.SetNodeUnavailable(node, 0x2c1);
			}
			if(bimval.StoreyPart == false){
			  Module1.SetNodeUnavailable(node, 0x2c2);
			}
		}
	}
	
	/// <summary>
	/// Root counterpart of readNodeAvailability with the same rule: each false property adds one
	/// SetStructureUnavailable call, and a null bimval does nothing. Besides the hierarchy flags it
	/// carries one flag per level for whether files are allowed there.
	/// </summary>
	unsafe void readBsAvailability( NbsBuildingStructure* node, NBS_Availability bimval ){
		if(bimval != null ) {
			if(bimval.UserDefinedNodes == false){
			  Module1.SetStructureUnavailable(node, 0x2bd);
			}
			if(bimval.Site == false){
			  Module1.SetStructureUnavailable(node, 0x2be);
			}
			if(bimval.Construction == false){
			  Module1.SetStructureUnavailable(node, 0x2bf);
			}
			if(bimval.Building == false){
			  Module1.SetStructureUnavailable(node, 0x2c0);
			}
			if(bimval.Storey == false){
			  Module1.SetStructureUnavailable(node, 0x2c1);
			}
			if(bimval.StoreyPart == false){
			  Module1.SetStructureUnavailable(node, 0x2c2);
			}
			// The FilesIn codes run from 0x1fe to 0x204 in the order root, user-defined nodes,
			// site, construction, building, storey, storey part.
			if(bimval.FilesInRoot == false){
			  Module1.SetStructureUnavailable(node, 0x1fe);
			}
			if(bimval.FilesInUserDefinedNodes == false){
			  Module1.SetStructureUnavailable(node, 0x1ff);
			}
			if(bimval.FilesInSite == false){
			  Module1.SetStructureUnavailable(node, 0x200);
			}
			if(bimval.FilesInConstruction == false){
			  Module1.SetStructureUnavailable(node, 0x201);
			}
			if(bimval.FilesInBuilding == false){
			  Module1.SetStructureUnavailable(node, 0x202);
			}
			if(bimval.FilesInStorey == false){
			  Module1.SetStructureUnavailable(node, 0x203);
			}
			if(bimval.FilesInStoreyPart == false){
			  Module1.SetStructureUnavailable(node, 0x204);
			}
			if(bimval.SortFiles == false){
			  Module1.SetStructureUnavailable(node, 0x1f7);
			}
		}
	}
	
	/// <summary>
	/// Dispatches one managed node to the reader for its exact runtime type. A reader returns 1
	/// when the type is not its own, so &amp;&amp; moves on to the next one. It returns 0 once it
	/// has handled the node, which ends the chain. Example: for an NBS_Storey the Site,
	/// Construction and Building readers return 1, readNBS_Storey returns 0, and no later reader
	/// runs.
	/// </summary>
	unsafe void readXmlNode(NbsNodes *nem_nodes, NBS_Node bimNode)
	{
		// The null checks must come first because every reader calls bimNode.GetType(); a child
		// entry with a null Item ends here with nothing written.
		if ((nem_nodes != null) && (bimNode != null) && (readNBS_Site(nem_nodes, bimNode) != 0) && (readNBS_Construction(nem_nodes, bimNode) != 0) && (readNBS_Building(nem_nodes, bimNode) != 0) && (readNBS_Storey(nem_nodes, bimNode) != 0) && (readNBS_StoreyPart(nem_nodes, bimNode) != 0) && 
			  (readNBS_UserDefinedSiteChildNode(nem_nodes, bimNode) != 0) && (readNBS_UserDefinedConstructionChildNode(nem_nodes, bimNode) != 0) && (readNBS_UserDefinedBuildingChildNode(nem_nodes, bimNode) != 0) && (readNBS_UserDefinedStoreyChildNode(nem_nodes, bimNode) != 0) && (readNBS_UserDefinedStoreyPartChildNode(nem_nodes, bimNode) != 0))
		{
			// Reached only when all ten readers above returned 1, so the structure-level
			// user-defined node is the last candidate. Its result is ignored, and a node of any
			// other type is dropped without setting m_error.
			readNBS_UserDefinedStructureChildNode(nem_nodes, bimNode);
		}
	}

  /// <summary>
  /// Builds a native site node when bimNode is exactly an NBS_Site and returns 0; any other type
  /// returns 1 with nothing allocated. The node is added to nem_nodes and given files, attributes
  /// and availability, and its children are read into its own child collection. The name and id
  /// strings are temporaries and are released before returning, whatever happened to the node.
  /// </summary>
  unsafe int readNBS_Site(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsSite* site;
    NbsString *id;
    NbsString *name;
    // This instance only serves the type comparison below; once the type matches, val is replaced
    // by the cast bimNode.
    NBS_Site val = new NBS_Site();
    if (val != null)
    {
      // This is exact type equality, not an is-check, so a subclass of NBS_Site would not match
      // here.
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      // A raw block from Module1.@new is constructed in place, and the pointer is replaced by what
      // ConstructNbsString returns.
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        // If construction throws, only the raw block is freed, without DestructNbsString, because
        // no object was completed. The exception then leaves this reader and every caller up to
        // readBuildingStructure.
        Module1.delete(name);
        throw;
      }

      // id follows the same allocate, construct or free pattern as name.
      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      // The cast cannot fail because the exact type was compared at the top.
      val = (NBS_Site) bimNode;
      // A null string here means Module1.@new returned null; then no node is built and the else
      // branch sets m_error.
      if ((name != null) && (id != null))
      {
        // Name and NodeID are written into the temporaries before the node is constructed, so
        // ConstructSiteNode receives filled strings.
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        // The node block also comes from Module1.@new and is constructed in place with both
        // strings. A throwing constructor frees the raw block and rethrows, as for the strings.
        site = (NbsSite*) Module1.@new(0x38);
        try
        {
          if (site != null)
          {
            site = Module1.ConstructSiteNode(site, name, id);
          }
          else
          {
            site = null;
          }
        }
        catch
        {
          Module1.delete(site);
          throw;
        }
        // If @new returned null for the node, nothing is added and m_error stays as it was.
        if (site != null)
        {
          // AddNode returns 0 when the node was added. Only then do properties and children get read
          // into it.
          if (Module1.AddNode(nem_nodes, (NbsNode*) site) == 0)
          {
            // Item holds the child entries; the node's own properties are written before its
            // children are read.
            NBS_SiteNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) site, val);
            if (item != null)
            {
              foreach (NBS_SiteChildNode node in item.SiteChildNode)
              {
                NBS_SiteChildNode child = node;
                // Children go into this site's own child collection, not into nem_nodes, so the
                // native tree mirrors the managed nesting and the recursion is as deep as the
                // tree.
                readXmlNode(Module1.GetChildNodes((NbsNode *) site), child.Item);
              }
            }
          }
          else
          {
            // AddNode refused the node, so it is destroyed and freed here. The reader still
            // returns 0, so readXmlNode stops its chain and the walk goes on with siblings.
            Module1.DestructSiteNode(site);
            Module1.delete(site);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      // The temporaries are released on every path that reaches here: node added, node refused, or
      // node never built.
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      // 0 means the type matched, even if building or adding failed; failure is reported only
      // through m_error.
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }
  
  /// <summary>
  /// Same steps as readNBS_Site for an exact NBS_Construction: the node is built with
  /// ConstructConstructionNode and its children are read from NBS_ConstructionNodes.
  /// </summary>
  unsafe int readNBS_Construction(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsConstruction* construction;
    NbsString *id;
    NbsString *name;
    NBS_Construction val = new NBS_Construction();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      // The cast follows the exact type check at the top, so it cannot fail.
      val = (NBS_Construction) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        construction = (NbsConstruction*) Module1.@new(0x38);
        try
        {
          if (construction != null)
          {
            construction = Module1.ConstructConstructionNode(construction, name, id);
          }
          else
          {
            construction = null;
          }
        }
        catch
        {
          Module1.delete(construction);
          throw;
        }
        if (construction != null)
        {
          if (Module1.AddNode(nem_nodes, (NbsNode*) construction) == 0)
          {
            NBS_ConstructionNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) construction, val);
            if (item != null)
            {
              // Each NBS_ConstructionChildNode's Item is dispatched again through readXmlNode into
              // this node's child collection.
              foreach (NBS_ConstructionChildNode node in item.ConstructionChildNode)
              {
                NBS_ConstructionChildNode child = node;
                readXmlNode(Module1.GetChildNodes((NbsNode *) construction), child.Item);
              }
            }
          }
          else
          {
            // A refused node is released with the destructor that matches
            // ConstructConstructionNode before its block is freed.
            Module1.DestructConstructionNode(construction);
            Module1.delete(construction);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }

  /// <summary>
  /// Same steps as readNBS_Site for an exact NBS_Building, with ConstructBuildingNode and children
  /// from NBS_BuildingNodes.
  /// </summary>
  unsafe int readNBS_Building(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsBuilding* building;
    NbsString *id;
    NbsString *name;
    NBS_Building val = new NBS_Building();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_Building) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        building = (NbsBuilding*) Module1.@new(0x38);
        try
        {
          if (building != null)
          {
            building = Module1.ConstructBuildingNode(building, name, id);
          }
          else
          {
            building = null;
          }
        }
        catch
        {
          Module1.delete(building);
          throw;
        }
        if (building != null)
        {
          // Properties and children are read only after the building was accepted by AddNode.
          if (Module1.AddNode(nem_nodes, (NbsNode*) building) == 0)
          {
            NBS_BuildingNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) building, val);
            if (item != null)
            {
              foreach (NBS_BuildingChildNode node in item.BuildingChildNode)
              {
                NBS_BuildingChildNode child = node;
                readXmlNode(Module1.GetChildNodes((NbsNode *) building), child.Item);
              }
            }
          }
          else
          {
            // A refused building is destroyed, freed and reported through m_error, and the reader
            // still returns 0.
            Module1.DestructBuildingNode(building);
            Module1.delete(building);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }
  
  /// <summary>
  /// Same steps as readNBS_Site for an exact NBS_Storey, with ConstructStoreyNode and children from
  /// NBS_StoreyNodes.
  /// </summary>
  unsafe int readNBS_Storey(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsStorey* storey;
    NbsString *id;
    NbsString *name;
    NBS_Storey val = new NBS_Storey();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_Storey) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        storey = (NbsStorey*) Module1.@new(0x38);
        try
        {
          if (storey != null)
          {
            storey = Module1.ConstructStoreyNode(storey, name, id);
          }
          else
          {
            storey = null;
          }
        }
        catch
        {
          Module1.delete(storey);
          throw;
        }
        if (storey != null)
        {
          if (Module1.AddNode(nem_nodes, (NbsNode*) storey) == 0)
          {
            NBS_StoreyNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) storey, val);
            if (item != null)
            {
              foreach (NBS_StoreyChildNode node in item.StoreyChildNode)
              {
                NBS_StoreyChildNode child = node;
                // Storey children land in the storey's own child collection through GetChildNodes.
                readXmlNode(Module1.GetChildNodes((NbsNode *) storey), child.Item);
              }
            }
          }
          else
          {
            Module1.DestructStoreyNode(storey);
            Module1.delete(storey);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }
  
  /// <summary>
  /// Same steps as readNBS_Site for an exact NBS_StoreyPart, with ConstructStoreyPartNode and
  /// children from NBS_StoreyPartNodes.
  /// </summary>
  unsafe int readNBS_StoreyPart(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsStoreyPart* part;
    NbsString *id;
    NbsString *name;
    NBS_StoreyPart val = new NBS_StoreyPart();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_StoreyPart) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        part = (NbsStoreyPart*) Module1.@new(0x38);
        try
        {
          if (part != null)
          {
            part = Module1.ConstructStoreyPartNode(part, name, id);
          }
          else
          {
            part = null;
          }
        }
        catch
        {
          Module1.delete(part);
          throw;
        }
        if (part != null)
        {
          if (Module1.AddNode(nem_nodes, (NbsNode*) part) == 0)
          {
            NBS_StoreyPartNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) part, val);
            if (item != null)
            {
              foreach (NBS_StoreyPartChildNode node in item.StoreyPartChildNode)
              {
                NBS_StoreyPartChildNode child = node;
                readXmlNode(Module1.GetChildNodes((NbsNode *) part), child.Item);
              }
            }
          }
          else
          {
            // A refused storey part is released with DestructStoreyPartNode, the counterpart of
            // its constructor.
            Module1.DestructStoreyPartNode(part);
            Module1.delete(part);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }

  /// <summary>
  /// Reads an exact NBS_UserDefinedSiteChildNode into a generic native user-defined node built by
  /// ConstructUserDefinedNode. Its children come from NBS_SiteNodes, the same child list type
  /// readNBS_Site walks.
  /// </summary>
  unsafe int readNBS_UserDefinedSiteChildNode(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsUserDefinedNode* node;
    NbsString *id;
    NbsString *name;
    NBS_UserDefinedSiteChildNode val = new NBS_UserDefinedSiteChildNode();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_UserDefinedSiteChildNode) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        node = (NbsUserDefinedNode*) Module1.@new(0x38);
        try
        {
          if (node != null)
          {
            node = Module1.ConstructUserDefinedNode(node, name, id);
          }
          else
          {
            node = null;
          }
        }
        catch
        {
          Module1.delete(node);
          throw;
        }
        if (node != null)
        {
          if (Module1.AddNode(nem_nodes, (NbsNode*) node) == 0)
          {
            NBS_SiteNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) node, val);
            if (item != null)
            {
              // node2 is used because node already names the native node being filled.
              foreach (NBS_SiteChildNode node2 in item.SiteChildNode)
              {
                NBS_SiteChildNode child = node2;
                readXmlNode(Module1.GetChildNodes((NbsNode *) node), child.Item);
              }
            }
          }
          else
          {
            // Every user-defined reader releases a refused node with DestructUserDefinedNode,
            // whatever level it belongs to.
            Module1.DestructUserDefinedNode(node);
            Module1.delete(node);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }
  
  /// <summary>
  /// User-defined node whose children are read from NBS_ConstructionNodes, like a construction's;
  /// it is built and released with the user-defined constructor and destructor.
  /// </summary>
  unsafe int readNBS_UserDefinedConstructionChildNode(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsUserDefinedNode* node;
    NbsString *id;
    NbsString *name;
    NBS_UserDefinedConstructionChildNode val = new NBS_UserDefinedConstructionChildNode();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_UserDefinedConstructionChildNode) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        node = (NbsUserDefinedNode*) Module1.@new(0x38);
        try
        {
          if (node != null)
          {
            node = Module1.ConstructUserDefinedNode(node, name, id);
          }
          else
          {
            node = null;
          }
        }
        catch
        {
          Module1.delete(node);
          throw;
        }
        if (node != null)
        {
          if (Module1.AddNode(nem_nodes, (NbsNode*) node) == 0)
          {
            NBS_ConstructionNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) node, val);
            if (item != null)
            {
              foreach (NBS_ConstructionChildNode node2 in item.ConstructionChildNode)
              {
                NBS_ConstructionChildNode child = node2;
                readXmlNode(Module1.GetChildNodes((NbsNode *) node), child.Item);
              }
            }
          }
          else
          {
            Module1.DestructUserDefinedNode(node);
            Module1.delete(node);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }

  /// <summary>
  /// User-defined node whose children are read from NBS_BuildingNodes, like a building's.
  /// </summary>
  unsafe int readNBS_UserDefinedBuildingChildNode(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsUserDefinedNode* node;
    NbsString *id;
    NbsString *name;
    NBS_UserDefinedBuildingChildNode val = new NBS_UserDefinedBuildingChildNode();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_UserDefinedBuildingChildNode) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        node = (NbsUserDefinedNode*) Module1.@new(0x38);
        try
        {
          if (node != null)
          {
            node = Module1.ConstructUserDefinedNode(node, name, id);
          }
          else
          {
            node = null;
          }
        }
        catch
        {
          Module1.delete(node);
          throw;
        }
        if (node != null)
        {
          if (Module1.AddNode(nem_nodes, (NbsNode*) node) == 0)
          {
            NBS_BuildingNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) node, val);
            if (item != null)
            {
              foreach (NBS_BuildingChildNode node2 in item.BuildingChildNode)
              {
                NBS_BuildingChildNode child = node2;
                readXmlNode(Module1.GetChildNodes((NbsNode *) node), child.Item);
              }
            }
          }
          else
          {
            Module1.DestructUserDefinedNode(node);
            Module1.delete(node);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }
  
  /// <summary>
  /// User-defined node whose children are read from NBS_StoreyNodes, like a storey's.
  /// </summary>
  unsafe int readNBS_UserDefinedStoreyChildNode(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsUserDefinedNode* node;
    NbsString *id;
    NbsString *name;
    NBS_UserDefinedStoreyChildNode val = new NBS_UserDefinedStoreyChildNode();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_UserDefinedStoreyChildNode) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        node = (NbsUserDefinedNode*) Module1.@new(0x38);
        try
        {
          if (node != null)
          {
            node = Module1.ConstructUserDefinedNode(node, name, id);
          }
          else
          {
            node = null;
          }
        }
        catch
        {
          Module1.delete(node);
          throw;
        }
        if (node != null)
        {
          if (Module1.AddNode(nem_nodes, (NbsNode*) node) == 0)
          {
            NBS_StoreyNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) node, val);
            if (item != null)
            {
              foreach (NBS_StoreyChildNode node2 in item.StoreyChildNode)
              {
                NBS_StoreyChildNode child = node2;
                readXmlNode(Module1.GetChildNodes((NbsNode *) node), child.Item);
              }
            }
          }
          else
          {
            Module1.DestructUserDefinedNode(node);
            Module1.delete(node);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }
  
  /// <summary>
  /// User-defined node whose children are read from NBS_StoreyPartNodes, like a storey part's; it
  /// is the last reader in the &amp;&amp; chain of readXmlNode.
  /// </summary>
  unsafe int readNBS_UserDefinedStoreyPartChildNode(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsUserDefinedNode* node;
    NbsString *id;
    NbsString *name;
    NBS_UserDefinedStoreyPartChildNode val = new NBS_UserDefinedStoreyPartChildNode();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_UserDefinedStoreyPartChildNode) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        node = (NbsUserDefinedNode*) Module1.@new(0x38);
        try
        {
          if (node != null)
          {
            node = Module1.ConstructUserDefinedNode(node, name, id);
          }
          else
          {
            node = null;
          }
        }
        catch
        {
          Module1.delete(node);
          throw;
        }
        if (node != null)
        {
          if (Module1.AddNode(nem_nodes, (NbsNode*) node) == 0)
          {
            NBS_StoreyPartNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) node, val);
            if (item != null)
            {
              foreach (NBS_StoreyPartChildNode node2 in item.StoreyPartChildNode)
              {
                NBS_StoreyPartChildNode child = node2;
                readXmlNode(Module1.GetChildNodes((NbsNode *) node), child.Item);
              }
            }
          }
          else
          {
            Module1.DestructUserDefinedNode(node);
            Module1.delete(node);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }
  
  /// <summary>
  /// Last candidate in readXmlNode, called only after every other reader rejected the type. Its
  /// children come from NBS_BuildingStructureNodes, the same child list type readBuildingStructure
  /// walks at the root, so they are read just like top-level nodes.
  /// </summary>
  unsafe int readNBS_UserDefinedStructureChildNode(NbsNodes *nem_nodes, NBS_Node bimNode)
  {
    NbsUserDefinedNode* node;
    NbsString *id;
    NbsString *name;
    NBS_UserDefinedStructureChildNode val = new NBS_UserDefinedStructureChildNode();
    if (val != null)
    {
      if (val.GetType() != bimNode.GetType())
      {
        return 1;
      }
      name = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (name != null) 
        {
          name = Module1.ConstructNbsString(name);
        }
        else
        {
          name = null;
        }
      }
      catch 
      {
        Module1.delete(name);
        throw;
      }

      id = (NbsString*) Module1.@new(0x20);
      try 
      {
        if (id != null) 
        {
          id = Module1.ConstructNbsString(id);
        }
        else
        {
          id = null;
        }
      }
      catch 
      {
        Module1.delete(id);
        throw;
      }
      val = (NBS_UserDefinedStructureChildNode) bimNode;
      if ((name != null) && (id != null))
      {
        setNbsString( name, val.Name);
        setNbsString( id, val.NodeID);
        node = (NbsUserDefinedNode*) Module1.@new(0x38);
        try
        {
          if (node != null)
          {
            node = Module1.ConstructUserDefinedNode(node, name, id);
          }
          else
          {
            node = null;
          }
        }
        catch
        {
          Module1.delete(node);
          throw;
        }
        if (node != null)
        {
          // As in every reader, a refused node is freed here and m_error is set, but 0 is still
          // returned.
          if (Module1.AddNode(nem_nodes, (NbsNode*) node) == 0)
          {
            NBS_BuildingStructureNodes item = val.Item;
            readNbsNodeProperties((NbsNode *) node, val);
            if (item != null)
            {
              foreach (NBS_BuildingStructureChildNode node2 in item.BuildingStructureChildNode)
              {
                NBS_BuildingStructureChildNode child = node2;
                readXmlNode(Module1.GetChildNodes((NbsNode *) node), child.Item);
              }
            }
          }
          else
          {
            Module1.DestructUserDefinedNode(node);
            Module1.delete(node);
            this.m_error = 0x4b3;
          }
        }
      }
      else
      {
        this.m_error = 0x4b3;
      }
      if (name != null)
      {
        Module1.DestructNbsString(name);
        Module1.delete(name);
      }
      if (id != null)
      {
        Module1.DestructNbsString(id);
        Module1.delete(id);
      }
      return 0;
    }
    this.m_error = 0x4b3;
    return 1;
  }


  /// <summary>
  /// Copies files, documents, attributes and availability onto a native node. Every reader calls it
  /// right after a successful AddNode and before reading children. It does nothing when either
  /// argument is null.
  /// </summary>
  unsafe void readNbsNodeProperties(NbsNode *nemNode, NBS_Node bimNode)
  {
	if((nemNode != null) && (bimNode != null)){
	  // As at the root, the one Files list feeds both the native file list and the native document
	  // list.
	  wrFiles.readFiles( Module1.GetNodeFiles(nemNode), bimNode.Files);
	  wrFiles.readDocuments( Module1.GetNodeDocuments(nemNode), bimNode.Files);
	  if(bimNode.Attributes != null){
		// Attributes are skipped when the managed node has none, and the native lists stay as the
		// node constructor left them.
		wrAttributes.readAttributes(Module1.GetNodeDormerioAttributes(nemNode), Module1.GetNodeUserDefinedAttributes(nemNode), Module1.GetNodeInternalAttributes(nemNode), bimNode.Attributes);
	  }
	  // Nodes use the node-level flag set; a null Availability writes no flag.
	  readNodeAvailability(nemNode, bimNode.Availability);
	}
  }
}
