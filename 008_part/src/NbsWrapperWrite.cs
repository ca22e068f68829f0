/*
 * Copies a native building-structure tree, reached through unsafe pointers and the NbsWrapperFuncs
 * entry points, into managed Dormebex BIM objects. WriteBuildingStructure fills the root, then
 * createBuildingStructureNodes and the other per-kind collection builders walk each child list,
 * handing entries to createNbsNode, which picks the managed class from the native node kind and
 * recurses into that node's own children. Each node written gets its identity strings, an
 * attribute block and a file block only when the native side has entries, and an availability
 * block only when some kind is restricted. The two helper writers held in fields are shared across
 * the whole walk.
 */
using System.Runtime.InteropServices;
using Dormebex.BIMTypes;

class NbsWrapperWrite
{
    /// <summary>
    /// Native node-kind codes. They are passed to the availability queries, and inside this class
    /// they also serve as the parentType tag that tells createNbsNode which collection a
    /// user-defined node sits in.
    /// </summary>
    private const int NBSNODE_TYPE_BUILDINGSTRUCTURE = 700;
    private const int NBSNODE_TYPE_USERDEFINED       = 701;
    private const int NBSNODE_TYPE_SITE              = 702;
    private const int NBSNODE_TYPE_CONSTRUCTION      = 703;
    private const int NBSNODE_TYPE_BUILDING          = 704;
    private const int NBSNODE_TYPE_STOREY            = 705;
    private const int NBSNODE_TYPE_STOREYPART        = 706;

    /// <summary>
    /// Codes for node-level rules, passed to NBSNodeAllowedNodeType in WriteNodeAvailability;
    /// NBSFILE_SORT is instead passed to the root query in WriteBsAvailability.
    /// </summary>
    private const int NBSNODE_ONETYPEOFCHILDREN      = 500;
    private const int NBSNODE_TYPE_NOTALLOWED        = 501;
    private const int NBSNODE_TYPE_TIDNOTALLOWED     = 502;
    private const int NBSNODE_TYPE_FIDNOTALLOWED     = 503;
    private const int NBSFILE_SORT                   = 503;

    /// <summary>
    /// File-kind codes, queried only on the root in WriteBsAvailability, one for the root itself
    /// and one per node kind.
    /// </summary>
    private const int NBSFILE_TYPE_ROOT              = 510;
    private const int NBSFILE_TYPE_USERDEFINED       = 511;
    private const int NBSFILE_TYPE_SITE              = 512;
    private const int NBSFILE_TYPE_CONSTRUCTION      = 513;
    private const int NBSFILE_TYPE_BUILDING          = 514;
    private const int NBSFILE_TYPE_STOREY            = 515;
    private const int NBSFILE_TYPE_STOREYPART        = 516;

    /// <summary>
    /// Helper writers created once in the constructor and reused for every node visited, so file
    /// and attribute conversion for the whole tree goes through these two instances; they are ready
    /// before any write call reaches createListOfFiles or createListOfAttributes.
    /// </summary>
    NbsWrapperFiles wrFiles;
    NbsWrapperAttributes wrAttributes;

	public NbsWrapperWrite()
    {
        wrFiles = new NbsWrapperFiles();
        wrAttributes = new NbsWrapperAttributes();
    }
        
    /// <summary>
    /// Fills the managed root from the native root and returns 0 on both paths. The ID is set
    /// through the NBS_Node view of the root, while VersionID is a fixed constant string, not read
    /// from the native side. Attributes, files and availability are written before the children, so
    /// the root is complete even when it has no child nodes.
    /// </summary>
    unsafe public int WriteBuildingStructure(NbsBuildingStructure* nem_node, DormebexBuildingStructure bimBuildingStructure)
    {
        ((NBS_Node)bimBuildingStructure).NodeID = Marshal.PtrToStringUni(NbsWrapperFuncs.NBSBuildingStructureGetIDW(nem_node));
        bimBuildingStructure.VersionID          = "325ADB67-B049-4781-A41A-877EADA7D218";
        createListOfAttributes(bimBuildingStructure, 
                               NbsWrapperFuncs.NBSBuildingStructureGetUserDefinedAttributes(nem_node), 
                               NbsWrapperFuncs.NBSBuildingStructureGetDormerioAttributes    (nem_node), 
                               NbsWrapperFuncs.NBSBuildingStructureGetInternalAttributes   (nem_node));
        // Files and documents from the native root go into a single Files block; see
        // createListOfFiles.
        createListOfFiles(bimBuildingStructure, 
                          NbsWrapperFuncs.NBSBuildingStructureGetFiles(nem_node), 
                          NbsWrapperFuncs.NBSBuildingStructureGetDocuments(nem_node));
        // Availability reads only the native root and writes only the Availability member, so its
        // place among these steps does not depend on the attribute and file blocks.
        WriteBsAvailability(bimBuildingStructure, nem_node);

        // A count below 1 returns here, so Item stays unassigned rather than holding an empty
        // collection. Otherwise the collection builder recurses through the whole tree below the
        // root.
        if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSBuildingStructureGetNodes(nem_node)) < 1)
        {
            return 0;
        }
        bimBuildingStructure.Item = createBuildingStructureNodes(NbsWrapperFuncs.NBSBuildingStructureGetNodes(nem_node));
        return 0;
    }

    /// <summary>
    /// Maps one native node to a managed node, checking kinds in a fixed order: site, construction,
    /// building, storey, storey part, then user-defined; the first predicate returning non-zero
    /// wins. Only a user-defined node depends on parentType, which selects the user-defined class
    /// tied to the collection being filled, and its children are built by that same collection
    /// builder. For example, a user-defined node in a site list becomes
    /// NBS_UserDefinedSiteChildNode, and its children go through createSiteNodes, so they again see
    /// NBSNODE_TYPE_SITE.
    /// </summary>
    unsafe private NBS_Node createNbsNode(NbsNode* nem_node, int parentType)
    {
        NBS_Node BimNode = null;
        // Native predicates return an int; any non-zero value counts as a match.
        if (NbsWrapperFuncs.NBSNodeIsSite(nem_node) != 0)
        {
            NBS_Site nemchildsite = new NBS_Site();
            if (nemchildsite != null)
            {
                // Children are built only when the native list is non-empty; otherwise Item keeps
                // its default. The child builder calls back into this method, so the recursion
                // depth follows the native tree depth.
                if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                {
                    nemchildsite.Item = createSiteNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                }
            }
            BimNode = nemchildsite;
        }
        else if (NbsWrapperFuncs.NBSNodeIsConstruction(nem_node) != 0)
        {
            NBS_Construction nemchildconstruction = new NBS_Construction();
            if (nemchildconstruction != null)
            {
                if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                {
                    nemchildconstruction.Item = createConstructionNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                }
            }
            BimNode = nemchildconstruction;
        }
        else if (NbsWrapperFuncs.NBSNodeIsBuilding(nem_node) != 0)
        {
            NBS_Building nemchildbuilding = new NBS_Building();
            if (nemchildbuilding != null)
            {
                if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                {
                    nemchildbuilding.Item = createBuildingNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                }
            }
            BimNode = nemchildbuilding;
        }
        else if (NbsWrapperFuncs.NBSNodeIsStorey(nem_node) != 0)
        {
            NBS_Storey nemchildstorey = new NBS_Storey();
            if (nemchildstorey != null)
            {
                if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                {
                    nemchildstorey.Item = createStoreyNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                }
            }
            BimNode = nemchildstorey;
        }
        else if (NbsWrapperFuncs.NBSNodeIsStoreyPart(nem_node) != 0)
        {
            NBS_StoreyPart nemchildstoreypart = new NBS_StoreyPart();
            if (nemchildstoreypart != null)
            {
                if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                {
                    nemchildstoreypart.Item = createStoreyPartNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                }
            }
            BimNode = nemchildstoreypart;
        }
        else if (NbsWrapperFuncs.NBSNodeIsUserDefined(nem_node) != 0)
        {
            // parentType is the code passed by the calling collection builder, describing the list
            // this node sits in, not the kind of this node.
            if(parentType == NBSNODE_TYPE_BUILDINGSTRUCTURE)
            {
                NBS_UserDefinedStructureChildNode nemUserDefStructureNode = new NBS_UserDefinedStructureChildNode();
                if (nemUserDefStructureNode != null)
                {
                    if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                    {
                        nemUserDefStructureNode.Item = createBuildingStructureNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                    }
                }
                 BimNode = nemUserDefStructureNode;
            }
            else if(parentType == NBSNODE_TYPE_SITE)
            {
                NBS_UserDefinedSiteChildNode nemUserDefSiteNode = new NBS_UserDefinedSiteChildNode();
                if (nemUserDefSiteNode != null)
                {
                    if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                    {
                        nemUserDefSiteNode.Item = createSiteNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                    }
                }
                BimNode = nemUserDefSiteNode;
            }
            else if(parentType == NBSNODE_TYPE_CONSTRUCTION)
            {
                NBS_UserDefinedConstructionChildNode nemUserDefConstructionNode = new NBS_UserDefinedConstructionChildNode();
                if (nemUserDefConstructionNode != null)
                {
                    if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                    {
                        nemUserDefConstructionNode.Item = createConstructionNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                    }
                }
                BimNode = nemUserDefConstructionNode;
            }
            else if(parentType == NBSNODE_TYPE_BUILDING)
            {
                NBS_UserDefinedBuildingChildNode nemUserDefBuildingNode = new NBS_UserDefinedBuildingChildNode();
                if (nemUserDefBuildingNode != null)
                {
                    if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                    {
                        nemUserDefBuildingNode.Item = createBuildingNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                    }
                }
                BimNode = nemUserDefBuildingNode;
            }
            else if(parentType == NBSNODE_TYPE_STOREY)
            {
                NBS_UserDefinedStoreyChildNode nemUserDefStoreyNode = new NBS_UserDefinedStoreyChildNode();
                if (nemUserDefStoreyNode != null)
                {
                    if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                    {
                        nemUserDefStoreyNode.Item = createStoreyNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                    }
                }
                BimNode = nemUserDefStoreyNode;
            }
            else if(parentType == NBSNODE_TYPE_STOREYPART)
            {
                NBS_UserDefinedStoreyPartChildNode nemUserDefStoreyPartNode = new NBS_UserDefinedStoreyPartChildNode();
                if (nemUserDefStoreyPartNode != null)
                {
                    if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
                    {
                        nemUserDefStoreyPartNode.Item = createStoreyPartNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
                    }
                }
                BimNode = nemUserDefStoreyPartNode;
            }
        }
        
        // BimNode stays null when no kind predicate matches, or for a user-defined node whose
        // parentType matches none of the listed codes; then none of the common fields are read and
        // null is returned, and the caller stores that null as the child container's Item.
        if (BimNode != null)
        {
            // Name and ID are copied from the native UTF-16 string pointers into managed strings.
            // These common fields are written after the kind-specific branch, so the subtree below
            // this node is already built by the time its own data is filled.
            BimNode.Name    = Marshal.PtrToStringUni(NbsWrapperFuncs.NBSNodeGetNameW(nem_node));
            BimNode.NodeID  = Marshal.PtrToStringUni(NbsWrapperFuncs.NBSNodeGetIDW(nem_node));
            createListOfAttributes(BimNode, 
                                   NbsWrapperFuncs.NBSNodeGetUserDefinedAttributes(nem_node), 
                                   NbsWrapperFuncs.NBSNodeGetDormerioAttributes    (nem_node), 
                                   NbsWrapperFuncs.NBSNodeGetInternalAttributes   (nem_node));        
            createListOfFiles(BimNode, 
                              NbsWrapperFuncs.NBSNodeGetFiles    (nem_node), 
                              NbsWrapperFuncs.NBSNodeGetDocuments(nem_node));
            // Node-level availability goes through WriteNodeAvailability, whose codes and
            // properties differ from the root's.
            WriteNodeAvailability(BimNode, nem_node);
        }
        return BimNode;
    }



    /// <summary>
    /// Builds a storey-part child without checking the native node kind: each entry handed over by
    /// createStoreyPartNodes becomes a user-defined storey-part node. It fills the same common
    /// fields as createNbsNode, here before the children, then recurses through
    /// createStoreyPartNodes, so every level beneath a storey-part list takes this path as well.
    /// </summary>
    unsafe private NBS_UserDefinedStoreyPartChildNode createUserDefinedStoreyPartChildNode(NbsNode* nem_node)
    {
        NBS_UserDefinedStoreyPartChildNode nemUserDefStoreyNode = new NBS_UserDefinedStoreyPartChildNode();
        if (nemUserDefStoreyNode != null)
        {
            nemUserDefStoreyNode.Name = Marshal.PtrToStringUni(NbsWrapperFuncs.NBSNodeGetNameW(nem_node));
            nemUserDefStoreyNode.NodeID = Marshal.PtrToStringUni(NbsWrapperFuncs.NBSNodeGetIDW(nem_node));
            createListOfAttributes(nemUserDefStoreyNode, 
                                   NbsWrapperFuncs.NBSNodeGetUserDefinedAttributes(nem_node), 
                                   NbsWrapperFuncs.NBSNodeGetDormerioAttributes    (nem_node), 
                                   NbsWrapperFuncs.NBSNodeGetInternalAttributes   (nem_node));
            createListOfFiles(nemUserDefStoreyNode, 
                              NbsWrapperFuncs.NBSNodeGetFiles    (nem_node), 
                              NbsWrapperFuncs.NBSNodeGetDocuments(nem_node));
            WriteNodeAvailability(nemUserDefStoreyNode, nem_node); 

            if (NbsWrapperFuncs.NBSNodesGetCount(NbsWrapperFuncs.NBSNodeGetNodes(nem_node)) > 0)
            {
                nemUserDefStoreyNode.Item = createStoreyPartNodes(NbsWrapperFuncs.NBSNodeGetNodes(nem_node));
            }
        }
        return nemUserDefStoreyNode;
    }

    /// <summary>
    /// Wraps each entry of a native node list in a child container and sets the container's Item
    /// from createNbsNode, passing NBSNODE_TYPE_BUILDINGSTRUCTURE as the parent tag. The array is
    /// sized from the native count before the loop, and index i in the native list lands at index i
    /// in the array, so order is kept. A container whose Item came back null is still stored.
    /// </summary>
    unsafe private NBS_BuildingStructureNodes createBuildingStructureNodes(NbsNodes* nem_nodes)
    {   
        NBS_BuildingStructureNodes nemBsNodes = new NBS_BuildingStructureNodes();
        if (nemBsNodes == null)
        {
            return nemBsNodes;
        }
        nemBsNodes.BuildingStructureChildNode = new NBS_BuildingStructureChildNode[NbsWrapperFuncs.NBSNodesGetCount(nem_nodes)];
        for (int i = 0; i < NbsWrapperFuncs.NBSNodesGetCount(nem_nodes); i++)
        {
            NBS_BuildingStructureChildNode childElem = new NBS_BuildingStructureChildNode();        
            childElem.Item = createNbsNode(NbsWrapperFuncs.NBSNodesGetNode(nem_nodes, i), NBSNODE_TYPE_BUILDINGSTRUCTURE);
            nemBsNodes.BuildingStructureChildNode[i] = childElem;  
        }

        return nemBsNodes;
    }


    /// <summary>
    /// Same pattern as createBuildingStructureNodes, tagging children with NBSNODE_TYPE_SITE so
    /// that user-defined entries become the site-specific class and carry the site tag into their
    /// own children.
    /// </summary>
    unsafe private NBS_SiteNodes createSiteNodes(NbsNodes* nem_nodes)
    {
        NBS_SiteNodes nemSiteNodes = new NBS_SiteNodes();
        if (nemSiteNodes == null)
        {
            return nemSiteNodes;
        }
        nemSiteNodes.SiteChildNode = new NBS_SiteChildNode[NbsWrapperFuncs.NBSNodesGetCount(nem_nodes)];
        for (int i = 0; i < NbsWrapperFuncs.NBSNodesGetCount(nem_nodes); i++)
        {
            NBS_SiteChildNode childElem = new NBS_SiteChildNode();        
            childElem.Item = createNbsNode(NbsWrapperFuncs.NBSNodesGetNode(nem_nodes, i), NBSNODE_TYPE_SITE);
            nemSiteNodes.SiteChildNode[i] = childElem;  
        }
       
        return nemSiteNodes;

    }

    /// <summary>
    /// Same pattern, tagging children with NBSNODE_TYPE_CONSTRUCTION; a user-defined entry here
    /// becomes NBS_UserDefinedConstructionChildNode.
    /// </summary>
    unsafe private  NBS_ConstructionNodes createConstructionNodes(NbsNodes* nem_nodes)
    {
        NBS_ConstructionNodes nemConstrocutionStructureNodes = new NBS_ConstructionNodes();
        if (nemConstrocutionStructureNodes == null)
        {
            return nemConstrocutionStructureNodes;
        }

        nemConstrocutionStructureNodes.ConstructionChildNode = new NBS_ConstructionChildNode[NbsWrapperFuncs.NBSNodesGetCount(nem_nodes)];
        for (int i = 0; i < NbsWrapperFuncs.NBSNodesGetCount(nem_nodes); i++)
        {
            NBS_ConstructionChildNode childElem = new NBS_ConstructionChildNode();        
            childElem.Item = createNbsNode(NbsWrapperFuncs.NBSNodesGetNode(nem_nodes, i), NBSNODE_TYPE_CONSTRUCTION);
            nemConstrocutionStructureNodes.ConstructionChildNode[i] = childElem;  
        }

        return nemConstrocutionStructureNodes;
    }

    /// <summary>
    /// Same pattern, tagging children with NBSNODE_TYPE_BUILDING; a user-defined entry here becomes
    /// NBS_UserDefinedBuildingChildNode.
    /// </summary>
    unsafe private NBS_BuildingNodes createBuildingNodes(NbsNodes* nem_nodes)
    {
        NBS_BuildingNodes nemBuildingNodes = new NBS_BuildingNodes();
        if (nemBuildingNodes == null)
        {
            return nemBuildingNodes;
        }

        nemBuildingNodes.BuildingChildNode = new NBS_BuildingChildNode[NbsWrapperFuncs.NBSNodesGetCount(nem_nodes)];
        for (int i = 0; i < NbsWrapperFuncs.NBSNodesGetCount(nem_nodes); i++)
        {
            NBS_BuildingChildNode childElem = new NBS_BuildingChildNode();        
            childElem.Item = createNbsNode(NbsWrapperFuncs.NBSNodesGetNode(nem_nodes, i), NBSNODE_TYPE_BUILDING);
            nemBuildingNodes.BuildingChildNode[i] = childElem;  
        }

        return nemBuildingNodes;
    }

    /// <summary>
    /// Same pattern, tagging children with NBSNODE_TYPE_STOREY; a user-defined entry here becomes
    /// NBS_UserDefinedStoreyChildNode.
    /// </summary>
    unsafe private NBS_StoreyNodes createStoreyNodes(NbsNodes* nem_nodes)
    {
        NBS_StoreyNodes storeyElem = new NBS_StoreyNodes();
        if (storeyElem == null)
        {
            return storeyElem;
        }
        // Create storeyNodes
        storeyElem.StoreyChildNode = new NBS_StoreyChildNode[NbsWrapperFuncs.NBSNodesGetCount(nem_nodes)];
        for (int i = 0; i < NbsWrapperFuncs.NBSNodesGetCount(nem_nodes); i++)
        {
            NBS_StoreyChildNode childElem = new NBS_StoreyChildNode();        
            childElem.Item = createNbsNode(NbsWrapperFuncs.NBSNodesGetNode(nem_nodes, i), NBSNODE_TYPE_STOREY);
            storeyElem.StoreyChildNode[i] = childElem;  
        }

        return storeyElem;
    }

    /// <summary>
    /// Unlike the other builders, each entry goes to createUserDefinedStoreyPartChildNode instead
    /// of createNbsNode, so no kind check or parent tag applies at this level.
    /// </summary>
    unsafe private NBS_StoreyPartNodes createStoreyPartNodes(NbsNodes* nem_nodes)
    {
        NBS_StoreyPartNodes storeyPartElem = new NBS_StoreyPartNodes();
        if (storeyPartElem == null)
        {
            return storeyPartElem;
        }

        storeyPartElem.StoreyPartChildNode = new NBS_StoreyPartChildNode[NbsWrapperFuncs.NBSNodesGetCount(nem_nodes)];
        for (int i = 0; i < NbsWrapperFuncs.NBSNodesGetCount(nem_nodes); i++)
        {
            NBS_StoreyPartChildNode childElem = new NBS_StoreyPartChildNode();
            childElem.Item = createUserDefinedStoreyPartChildNode(NbsWrapperFuncs.NBSNodesGetNode(nem_nodes, i));
            storeyPartElem.StoreyPartChildNode[i] = childElem;  
        }
        return storeyPartElem;
    }

    // ----------------------------------------------------------------------
    // create lists of attributes and files
    // ----------------------------------------------------------------------
    unsafe private int createListOfAttributes(NBS_Node NBS_node, NbsUserDefinedAttributes* userAttribs, NbsDormerioAttributes* dormerioAttribs, NbsInternalAttributes* internalAttribs)
    {
         // Creates the Attributes block only if at least one of the three native lists has
         // entries; with all three counts below 1, the node's Attributes is left as it was and 0
         // is returned. For example, counts of 0, 0 and 2 still create the block, and then all
         // three writers are called, including the two with empty lists. The block is created
         // before any writer runs because all three add into the same NBS_Attributes object.
         if (NbsWrapperFuncs.NBSDormerioAttributesGetCount(dormerioAttribs) < 1
         &&  NbsWrapperFuncs.NBSInternalAttributesGetCount(internalAttribs) < 1
         &&  NbsWrapperFuncs.NBSUserDefinedAttributesGetCount(userAttribs) < 1) 
         {
            return 0;
         }
        NBS_node.Attributes = new NBS_Attributes();
     
        wrAttributes.writeUserDefinedAttributes(NBS_node.Attributes, userAttribs);
        wrAttributes.writeDormerioAttributes(NBS_node.Attributes, dormerioAttribs);
        wrAttributes.writeInternalAttributes(NBS_node.Attributes, internalAttribs);

        return 0;
    }

    /// <summary>
    /// Same rule for files: the Files block is created when the native file list or document list
    /// is non-empty, and both writers then add into it, files first and documents second. With both
    /// counts below 1, Files stays unassigned and 0 is returned.
    /// </summary>
    unsafe private int createListOfFiles(NBS_Node NBS_node, NbsFiles* nem_files, NbsDocuments* nem_documents)
    {
        if (NbsWrapperFuncs.NBSFilesGetCount(nem_files) < 1
        && NbsWrapperFuncs.NBSDocumentsGetCount(nem_documents) < 1)
        {
            return 0;
        }
        NBS_node.Files = new NBS_Files();
        
        wrFiles.writeFiles(NBS_node.Files, nem_files);
        wrFiles.writeDocuments(NBS_node.Files, nem_documents);

        return 0;
    }
    
    #region "Availability"
    // ----------------------------------------------------------------------
    // available child node types for NBS objects
    // ----------------------------------------------------------------------
    unsafe private int WriteBsAvailability(NBS_Node NBSnode, NbsBuildingStructure* nemroot)
    {
        // Queries the root once for each node kind, file kind and the sort code. Unlike
        // WriteNodeAvailability, these results are used as bools directly, and true means
        // available.
        bool bAvailableNodeRoot     = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSNODE_TYPE_USERDEFINED);
        bool bAvailableNodeSite     = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSNODE_TYPE_SITE);
        bool bAvailableNodeConstr   = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSNODE_TYPE_CONSTRUCTION);
        bool bAvailableNodeBuilding = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSNODE_TYPE_BUILDING);
        bool bAvailableNodeStorey   = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSNODE_TYPE_STOREY);
        bool bAvailableNodePart     = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSNODE_TYPE_STOREYPART);
        // File-kind flags use the 510 to 516 codes, from the root itself through storey parts.
        bool bAvailableFilesRoot    = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSFILE_TYPE_ROOT);
        bool bAvailableFilesNod     = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSFILE_TYPE_USERDEFINED);
        bool bAvailableFilesSite    = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSFILE_TYPE_SITE);
        bool bAvailableFilesConstr  = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSFILE_TYPE_CONSTRUCTION);
        bool bAvailableFilesBuilding =NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSFILE_TYPE_BUILDING);
        bool bAvailableFilesStorey  = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSFILE_TYPE_STOREY);
        bool bAvailableFilesPart    = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSFILE_TYPE_STOREYPART);
        // The sort flag goes through the same root query, using NBSFILE_SORT.
        bool bSort                  = NbsWrapperFuncs.NBSBuildingStructureAvailableNodeType(nemroot, NBSFILE_SORT);
            
        // When every flag is true, the Availability block is omitted entirely, so a root without
        // one means nothing is restricted. If even one query returns false, say for sites, all
        // fourteen values are written, with Site false and the rest true.
        if (bAvailableNodeRoot     &&
            bAvailableNodeSite     &&
            bAvailableNodeConstr   &&
            bAvailableNodeBuilding &&
            bAvailableNodeStorey   &&
            bAvailableNodePart     &&
            bAvailableFilesRoot    &&
            bAvailableFilesNod     &&
            bAvailableFilesSite    &&
            bAvailableFilesConstr  &&
            bAvailableFilesBuilding &&
            bAvailableFilesStorey  &&
            bAvailableFilesPart    &&
            bSort)
        {
            return 0;
        }

        // A fresh object is built per call, and each local flag maps one to one onto a property.
        NBS_Availability bAvailability = new NBS_Availability();

        bAvailability.UserDefinedNodes              = bAvailableNodeRoot;           
        bAvailability.Site                          = bAvailableNodeSite;           
        bAvailability.Construction                  = bAvailableNodeConstr;         
        bAvailability.Building                      = bAvailableNodeBuilding;       
        bAvailability.Storey                        = bAvailableNodeStorey;         
        bAvailability.StoreyPart                    = bAvailableNodePart;           
        bAvailability.FilesInRoot                   = bAvailableFilesRoot;          
        bAvailability.FilesInUserDefinedNodes       = bAvailableFilesNod;           
        bAvailability.FilesInSite                   = bAvailableFilesSite;          
        bAvailability.FilesInConstruction           = bAvailableFilesConstr;        
        bAvailability.FilesInBuilding               = bAvailableFilesBuilding;      
        bAvailability.FilesInStorey                 = bAvailableFilesStorey;        
        bAvailability.FilesInStoreyPart             = bAvailableFilesPart;          
        bAvailability.SortFiles                     = bSort;
        
        NBSnode.Availability = bAvailability;

        return 0;
    }


    /// <summary>
    /// Per-node version of the availability check. Here the native call returns an int, and each
    /// flag is true only when it returns 0, so a non-zero result means the restriction for that
    /// code applies. The first three codes fill AnyNode, Attributes and Files; the rest fill the
    /// child kinds and the one-type-of-children rule.
    /// </summary>
    unsafe private int WriteNodeAvailability(NBS_Node NBSnode, NbsNode* nem_node)
    {
        bool AvailableChildUserDefinedNodes      = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_NOTALLOWED)  == 0;
        bool AvailableChildAttributes            = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_TIDNOTALLOWED) == 0;
        bool AvailableChildFiles                 = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_FIDNOTALLOWED)  == 0;
        bool AvailableChildUserNode              = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_USERDEFINED)    == 0;
        bool AvailableChildSite                  = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_SITE)           == 0;
        bool AvailableChildConstruction          = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_CONSTRUCTION)   == 0;
        bool AvailableChildBuilding              = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_BUILDING)       == 0;
        bool AvailableChildStorey                = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_STOREY)         == 0;
        bool AvailableChildStoreyPart            = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_TYPE_STOREYPART)     == 0;
        bool bOneNodeOneTypeOfChildren           = NbsWrapperFuncs.NBSNodeAllowedNodeType(nem_node, NBSNODE_ONETYPEOFCHILDREN)   == 0;

        // As with the root, the block is set only when some flag is false, so a node with no
        // restriction carries no Availability at all.
        if (AvailableChildUserDefinedNodes  &&
            AvailableChildAttributes        &&
            AvailableChildFiles             &&
            AvailableChildUserNode          &&
            AvailableChildSite              &&
            AvailableChildConstruction      &&
            AvailableChildBuilding          &&
            AvailableChildStorey            &&
            AvailableChildStoreyPart        && 
            bOneNodeOneTypeOfChildren)
        {
            return 0;
        }

        // AnyNode, Attributes, Files and OneNodeOneTypeOfChildren are set only here, while the
        // file-kind and sort properties are set only in WriteBsAvailability; the child-kind
        // properties are shared by both.
        NBS_Availability bAvailability = new NBS_Availability();
        bAvailability.AnyNode                    = AvailableChildUserDefinedNodes;
        bAvailability.Attributes                 = AvailableChildAttributes;
        bAvailability.Files                      = AvailableChildFiles;
        bAvailability.UserDefinedNodes           = AvailableChildUserNode;
        bAvailability.Site                       = AvailableChildSite;
        bAvailability.Construction               = AvailableChildConstruction;
        bAvailability.Building                   = AvailableChildBuilding;
        bAvailability.Storey                     = AvailableChildStorey;
        bAvailability.StoreyPart                 = AvailableChildStoreyPart;
        bAvailability.OneNodeOneTypeOfChildren   = bOneNodeOneTypeOfChildren;

        NBSnode.Availability = bAvailability;
        return 0;
    }
    #endregion
}
