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

        // Raised when EnabledCommentProgramNumber is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event System.EventHandler EnabledCommentProgramNumberChanged;
        public bool EnabledCommentProgramNumber { get { return GetBool("EnableCommentProgramNumber"); } set { SetBool("EnableCommentProgramNumber", value); EnabledCommentProgramNumberChanged?.Invoke(this, System.EventArgs.Empty); } }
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

        // Raised when Enabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event System.EventHandler EnabledChanged;
        public bool Enabled { get { return GetBool("CommentEnable" + m_Index); } set { SetBool("CommentEnable" + m_Index, value); EnabledChanged?.Invoke(this, System.EventArgs.Empty); } }
        public string Start { get { return GetString("CommentStart" + m_Index); } set { SetString("CommentStart" + m_Index, value); } }
        public string End { get { return GetString("CommentEnd" + m_Index); } set { SetString("CommentEnd" + m_Index, value); } }
    }
}
