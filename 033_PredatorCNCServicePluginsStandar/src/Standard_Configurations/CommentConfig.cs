using System.Collections.Generic;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>
    /// Comment markers: a program number whose comments are read, and ten comment entries, each enabled or not
    /// with the start and end texts sent around a comment.
    /// </summary>
    public class CommentConfig : KeyedConfig
    {
        public List<CommentEntryConfig> Entries = new List<CommentEntryConfig>();

        public CommentConfig(ref DeviceConfig config)
            : base(config)
        {
            for (int i = 0; i < 10; i++)
            {
                Entries.Add(new CommentEntryConfig(config, i));
            }
        }

        public bool EnabledCommentProgramNumber { get { return GetBool("EnableCommentProgramNumber"); } set { SetBool("EnableCommentProgramNumber", value); } }
        public uint CommentProgramNumber { get { return GetUInt("CommentProgramNumber", 0, 9999); } set { SetUInt("CommentProgramNumber", value); } }
    }

    public class CommentEntryConfig : KeyedConfig
    {
        private readonly int m_Index;

        public CommentEntryConfig(DeviceConfig config, int index)
            : base(config)
        {
            m_Index = index;
        }

        public bool Enabled { get { return GetBool("CommentEnable" + m_Index); } set { SetBool("CommentEnable" + m_Index, value); } }
        public string Start { get { return GetString("CommentStart" + m_Index); } set { SetString("CommentStart" + m_Index, value); } }
        public string End { get { return GetString("CommentEnd" + m_Index); } set { SetString("CommentEnd" + m_Index, value); } }
    }
}
