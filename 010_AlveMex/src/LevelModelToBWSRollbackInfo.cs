/*
 * Plain holder for three node GUIDs and two default node names, with no logic of its own.
 * CN_LevelModel keeps one outside its XML.
 */
using System;
using System.Xml.Serialization;

namespace AlveMex
{
    public class LevelModelToBWSRollbackInfo
    {
        public Guid ViewsNodeGuid { get; set; }

        public Guid CutsNodeGuid { get; set; }

        public string DefaultViewsNodeName { get; set; }

        public string DefaultCutsNodeName { get; set; }

        public Guid SiteNodeGuid { get; set; }

    }
}
