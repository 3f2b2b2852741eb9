namespace MTConnectComponent
{
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources()
        {
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("MTConnectComponent.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }
        internal static string ConfigurationInvalidErrorMessage
        {
            get
            {
                return ResourceManager.GetString("ConfigurationInvalidErrorMessage", resourceCulture);
            }
        }
        internal static string ControllerModeFallThroughErrorMessage
        {
            get
            {
                return ResourceManager.GetString("ControllerModeFallThroughErrorMessage", resourceCulture);
            }
        }
        internal static string ControllerModeMissingDisableNotSet
        {
            get
            {
                return ResourceManager.GetString("ControllerModeMissingDisableNotSet", resourceCulture);
            }
        }
        internal static string ControlPowerMissing
        {
            get
            {
                return ResourceManager.GetString("ControlPowerMissing", resourceCulture);
            }
        }
        internal static string DefaultSelfURI
        {
            get
            {
                return ResourceManager.GetString("DefaultSelfURI", resourceCulture);
            }
        }
        internal static string DiameterOffsetMissing
        {
            get
            {
                return ResourceManager.GetString("DiameterOffsetMissing", resourceCulture);
            }
        }
        internal static string DownloadPageContentErrorMessage
        {
            get
            {
                return ResourceManager.GetString("DownloadPageContentErrorMessage", resourceCulture);
            }
        }
        internal static string EndOfAuxiliaryBarMissing
        {
            get
            {
                return ResourceManager.GetString("EndOfAuxiliaryBarMissing", resourceCulture);
            }
        }
        internal static string EndOfPrimaryBarMissing
        {
            get
            {
                return ResourceManager.GetString("EndOfPrimaryBarMissing", resourceCulture);
            }
        }
        internal static string ErrorReponseErrorMessage
        {
            get
            {
                return ResourceManager.GetString("ErrorReponseErrorMessage", resourceCulture);
            }
        }
        internal static string ExecutionMissing
        {
            get
            {
                return ResourceManager.GetString("ExecutionMissing", resourceCulture);
            }
        }
        internal static string ExecutionModeFallThroughErrorMessage
        {
            get
            {
                return ResourceManager.GetString("ExecutionModeFallThroughErrorMessage", resourceCulture);
            }
        }
        internal static string FailedToConnectThreeTimesErrorMessage
        {
            get
            {
                return ResourceManager.GetString("FailedToConnectThreeTimesErrorMessage", resourceCulture);
            }
        }
        internal static string FeedRateMissing
        {
            get
            {
                return ResourceManager.GetString("FeedRateMissing", resourceCulture);
            }
        }
        internal static string FeedRateOverrideMissing
        {
            get
            {
                return ResourceManager.GetString("FeedRateOverrideMissing", resourceCulture);
            }
        }
        internal static string FunctionalModeMissing
        {
            get
            {
                return ResourceManager.GetString("FunctionalModeMissing", resourceCulture);
            }
        }
        internal static string InvalidAddressErrorMessage
        {
            get
            {
                return ResourceManager.GetString("InvalidAddressErrorMessage", resourceCulture);
            }
        }
        internal static string LengthOffsetMissing
        {
            get
            {
                return ResourceManager.GetString("LengthOffsetMissing", resourceCulture);
            }
        }
        internal static string LineLabelMissing
        {
            get
            {
                return ResourceManager.GetString("LineLabelMissing", resourceCulture);
            }
        }
        internal static string LineMissing
        {
            get
            {
                return ResourceManager.GetString("LineMissing", resourceCulture);
            }
        }
        internal static string LineNumberMissing
        {
            get
            {
                return ResourceManager.GetString("LineNumberMissing", resourceCulture);
            }
        }
        internal static string LinePowerMissing
        {
            get
            {
                return ResourceManager.GetString("LinePowerMissing", resourceCulture);
            }
        }
        internal static string LoadedMissing
        {
            get
            {
                return ResourceManager.GetString("LoadedMissing", resourceCulture);
            }
        }
        internal static System.Drawing.Bitmap Machine
        {
            get
            {
                object obj = ResourceManager.GetObject("Machine", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static string MaintenanceIDMissing
        {
            get
            {
                return ResourceManager.GetString("MaintenanceIDMissing", resourceCulture);
            }
        }
        internal static string MaterialMissing
        {
            get
            {
                return ResourceManager.GetString("MaterialMissing", resourceCulture);
            }
        }
        internal static System.Drawing.Bitmap MTConnect_64x64_and_32x32
        {
            get
            {
                object obj = ResourceManager.GetObject("MTConnect_64x64_and_32x32", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static string NameSpaceAddingErrorMessage
        {
            get
            {
                return ResourceManager.GetString("NameSpaceAddingErrorMessage", resourceCulture);
            }
        }
        internal static string NodeProcessingErrorMessage
        {
            get
            {
                return ResourceManager.GetString("NodeProcessingErrorMessage", resourceCulture);
            }
        }
        internal static string OperatingMissing
        {
            get
            {
                return ResourceManager.GetString("OperatingMissing", resourceCulture);
            }
        }
        internal static string OperatorIDMissing
        {
            get
            {
                return ResourceManager.GetString("OperatorIDMissing", resourceCulture);
            }
        }
        internal static string PalletIDMissing
        {
            get
            {
                return ResourceManager.GetString("PalletIDMissing", resourceCulture);
            }
        }
        internal static string PartCountMissing
        {
            get
            {
                return ResourceManager.GetString("PartCountMissing", resourceCulture);
            }
        }
        internal static string PartIDMissing
        {
            get
            {
                return ResourceManager.GetString("PartIDMissing", resourceCulture);
            }
        }
        internal static string PoweredMissing
        {
            get
            {
                return ResourceManager.GetString("PoweredMissing", resourceCulture);
            }
        }
        internal static string PowerStateMissing
        {
            get
            {
                return ResourceManager.GetString("PowerStateMissing", resourceCulture);
            }
        }
        internal static string ProgramNumberMissing
        {
            get
            {
                return ResourceManager.GetString("ProgramNumberMissing", resourceCulture);
            }
        }
        internal static string ProtocolDescription
        {
            get
            {
                return ResourceManager.GetString("ProtocolDescription", resourceCulture);
            }
        }
        internal static string ProtocolName
        {
            get
            {
                return ResourceManager.GetString("ProtocolName", resourceCulture);
            }
        }
        internal static string ProtocolSelectionInvalidErrorMessage
        {
            get
            {
                return ResourceManager.GetString("ProtocolSelectionInvalidErrorMessage", resourceCulture);
            }
        }
        internal static string RapidOverrideMissing
        {
            get
            {
                return ResourceManager.GetString("RapidOverrideMissing", resourceCulture);
            }
        }
        internal static string ResponseStateFallThroughErrorMessage
        {
            get
            {
                return ResourceManager.GetString("ResponseStateFallThroughErrorMessage", resourceCulture);
            }
        }
        internal static string SetupIDMissing
        {
            get
            {
                return ResourceManager.GetString("SetupIDMissing", resourceCulture);
            }
        }
        internal static string SpindleLoadMissing
        {
            get
            {
                return ResourceManager.GetString("SpindleLoadMissing", resourceCulture);
            }
        }
        internal static string SpindleOverrideMissing
        {
            get
            {
                return ResourceManager.GetString("SpindleOverrideMissing", resourceCulture);
            }
        }
        internal static string SpindleSpeedMissing
        {
            get
            {
                return ResourceManager.GetString("SpindleSpeedMissing", resourceCulture);
            }
        }
        internal static string SubLogFormat
        {
            get
            {
                return ResourceManager.GetString("SubLogFormat", resourceCulture);
            }
        }
        internal static string ToolNumberMissing
        {
            get
            {
                return ResourceManager.GetString("ToolNumberMissing", resourceCulture);
            }
        }
        internal static string WorkHoldingIDMissing
        {
            get
            {
                return ResourceManager.GetString("WorkHoldingIDMissing", resourceCulture);
            }
        }
        internal static string WorkingMissing
        {
            get
            {
                return ResourceManager.GetString("WorkingMissing", resourceCulture);
            }
        }
        internal static string WorkOffsetMissing
        {
            get
            {
                return ResourceManager.GetString("WorkOffsetMissing", resourceCulture);
            }
        }
    }
}
