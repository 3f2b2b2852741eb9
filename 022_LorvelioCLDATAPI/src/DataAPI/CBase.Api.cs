using System;
using System.Collections;
using System.IO;
using System.Reflection;
using System.Security;
using System.Threading;
using Microsoft.Win32;
using Lorvelio.CLDATAPI.Enumerations;

namespace Lorvelio.CLDATAPI.DataAPI
{
	/// <summary>
	/// CBase constructors and the helpers that read the controller through the data API client.
	/// </summary>
	public abstract partial class CBase
	{
		protected delegate short ApiRead<T>(ref T value);

		/// <summary>
		/// Data API client shared by every instance; CMachine.Init opens its subsystems.
		/// </summary>
		internal static Lorvelio.DataApi.CApi m_objApi;
		private static readonly object m_objBaseLock = new object();

		private const string m_strRegistryThincApi = "SOFTWARE\\OAC\\Thinc-API";

		/// <summary>
		/// Windows drive paths such as C:\OSP-P\... are looked up below the folder named by the
		/// LORVELIO_DRIVE_ROOT setting (environment), as &lt;root&gt;/C/OSP-P/...; without the
		/// setting the path is used as it is.
		/// </summary>
		protected static string LocalPath(string strPath)
		{
			string strRoot = Environment.GetEnvironmentVariable("LORVELIO_DRIVE_ROOT");
			if (string.IsNullOrEmpty(strRoot) || strPath.Length < 3 || strPath[1] != ':')
			{
				return strPath;
			}
			return Path.Combine(strRoot, strPath.Substring(0, 1).ToUpperInvariant() + strPath.Substring(2).Replace('\\', '/'));
		}

		public CBase(string strClassId, string strClassName)
			: this(strClassId, strClassName, null)
		{
		}

		/// <summary>
		/// Checks the dependency file and the control type in the registry, then checks out the
		/// licence and the feature options once for all instances.
		/// </summary>
		public CBase(string strClassId, string strClassName, string strLoggingName)
		{
			Monitor.Enter(m_objBaseLock);
			try
			{
				m_strClassId = strClassId;
				m_strClassName = strClassName;
				try
				{
					m_strEntryAssembly = Assembly.GetEntryAssembly().FullName;
				}
				catch (Exception)
				{
					m_strEntryAssembly = "UNKNOWN ASSEMBLY";
				}
				if (m_strFullLoggingName == null)
				{
					m_strLoggingName = strLoggingName ?? "";
					m_strFullLoggingName = string.Format("{0} - {1}", Assembly.GetExecutingAssembly().FullName,
						m_strLoggingName.Trim().Length > 0 ? m_strLoggingName : m_strEntryAssembly);
				}
				if (m_objLoggingService == null)
				{
					m_objLoggingService = new Lorvelio.ApiLog2.CApiLog(ApiLog2.LoggingLevelEnum.logSet);
				}
				if (IOLocking == null)
				{
					IOLocking = new object();
				}
				m_arFunctionList = Array.CreateInstance(typeof(bool), 10);

				if (m_blnValidateDependencyFiles == false)
				{
					ValidateDependencyFiles();
				}

				if (m_blnCheckFeatures == false)
				{
					DetectControlType();
					LogMessage("CBase", string.Format("(strClassId {0}, strClassName {1}) - ", strClassId, strClassName), Enumerations.LoggingLevelEnum.logAll);
					m_arMasterFunctionList = new ArrayList();
					m_objLicensingMgr = new Lorvelio.Licensing.CLicenseMgr();
					Version objVersion = Assembly.GetExecutingAssembly().GetName().Version;
					m_strFeatureName = "Lorvelio.CLDATAPI.All";
					m_strFeatureVersion = string.Format("{0}.{1}", objVersion.Major, objVersion.Minor);
					m_strFeatureLabel = "AllFeatures";
					m_strLicenseFilePath = LocalPath("D:\\Program files\\Lorvelio\\Licenses\\lorvelio.api.lic");
					m_objLicensingMgr.CheckOut(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFilePath);
					m_blnValidLicense = true;
					CheckFeatures();

					m_intValidatedSubSystem = new int[15];
					for (int intIndex = 0; intIndex < m_intValidatedSubSystem.Length; intIndex++)
					{
						m_intValidatedSubSystem[intIndex] = -1;
					}
					m_blnCheckFeatures = true;
				}
				m_arMasterFunctionList.CopyTo(m_arFunctionList);

				if (m_objApi == null)
				{
					m_objApi = new Lorvelio.DataApi.CApi(ToSecureString("ncl_data_api_func_tab"), ToSecureString(LocalPath("C:\\OSP-P\\Shareddll\\LDATAPI.dll")));
				}
			}
			finally
			{
				Monitor.Exit(m_objBaseLock);
			}
		}

		/// <summary>
		/// Sets the subsystem that the reads of this instance address.
		/// </summary>
		public void SetSubSystem(SubSystemEnum enSubSystem)
		{
			Monitor.Enter(MonitorObject);
			string strFunctionParameters = string.Format("(enSubSystem {0}) - ", Enum.GetName(typeof(SubSystemEnum), (int)enSubSystem));
			bool blnError = false;
			try
			{
				m_nSubSystem = (short)GetSubSystem(enSubSystem, "SetSubSystem", 1);
				m_intCurrentSubSystem = (int)enSubSystem;
			}
			catch (Exception ex)
			{
				blnError = true;
				AllExceptionHandler("SetSubSystem", strFunctionParameters, ex);
			}
			finally
			{
				LogMessage("SetSubSystem", strFunctionParameters, "set sub system", Enumerations.LoggingLevelEnum.logSet, blnError);
				Monitor.Exit(MonitorObject);
			}
		}

		/// <summary>
		/// Rounds half away from zero to intPrecision decimals: 1.23456 at 3 gives 1.235 and
		/// -1.23456 gives -1.235.
		/// </summary>
		protected static double RoundToLarger(double dblValue, int intPrecision)
		{
			double dblHalfUnit = 5.0 / Math.Pow(10.0, intPrecision + 1);
			if (dblValue < 0)
			{
				dblHalfUnit = -dblHalfUnit;
			}
			return Math.Truncate((dblValue + dblHalfUnit) * Math.Pow(10.0, intPrecision)) / Math.Pow(10.0, intPrecision);
		}

		/// <summary>
		/// C and BA are rotary, the other lathe axes linear; any other index is not supported.
		/// </summary>
		protected AxisTypeEnum GetAxisType(int intAxisIndex)
		{
			switch ((AllAxisIndexEnum)intAxisIndex)
			{
				case AllAxisIndexEnum.C_Axis:
				case AllAxisIndexEnum.BA_Axis:
					return AxisTypeEnum.Rotary;
				case AllAxisIndexEnum.X_Axis:
				case AllAxisIndexEnum.Z_Axis:
				case AllAxisIndexEnum.W_Axis:
				case AllAxisIndexEnum.XI_Axis:
				case AllAxisIndexEnum.YI_Axis:
				case AllAxisIndexEnum.ZI_Axis:
				case AllAxisIndexEnum.YS_Axis:
				case AllAxisIndexEnum.XIR_Axis:
				case AllAxisIndexEnum.YIR_Axis:
				case AllAxisIndexEnum.ZIR_Axis:
					return AxisTypeEnum.Linear;
			}
			ThrowNE("get axis type", string.Format("Invalid axis index {0}", intAxisIndex));
			return AxisTypeEnum.Linear;
		}

		/// <summary>
		/// The controller's text for an error code of the data API.
		/// </summary>
		protected string GetAPIErrorMessage(short nErrorCode)
		{
			string strFunctionName = "";
			string strMessage = "";
			string strError = "";
			int intError = 0;
			m_objApi.GetErrorMessage(nErrorCode, ref strFunctionName, ref strMessage, ref intError, ref strError, m_nSubSystem);
			return strMessage;
		}

		/// <summary>
		/// Bit intBit of PLC specification code intIndex, from the first, second or third table.
		/// </summary>
		protected bool GetPLCSpecCode(int intIndex, int intBit)
		{
			return GetSpecBit("GetPLCSpecCode", 1905, intIndex, intBit, 2);
		}

		protected bool GetPLCSpecCode2(int intIndex, int intBit)
		{
			return GetSpecBit("GetPLCSpecCode2", 1907, intIndex, intBit, 2);
		}

		protected bool GetPLCSpecCode3(int intIndex, int intBit)
		{
			return GetSpecBit("GetPLCSpecCode3", 1908, intIndex, intBit, 2);
		}

		/// <summary>
		/// Reads one specification bit; intIndex counts from 1, intBit from 0 to 7.
		/// </summary>
		protected bool GetSpecBit(string strSource, int intDataId, int intIndex, int intBit, short nSubSystem)
		{
			string strFunctionParameters = string.Format("(intIndex {0}, intBit {1}) - ", intIndex, intBit);
			if (intIndex < 1 || intBit < 0 || intBit > 7)
			{
				ThrowNE(strSource + strFunctionParameters, "Invalid spec code index or bit");
			}
			sbyte nValue = ReadData<sbyte>(strSource, strFunctionParameters,
				(ref sbyte n) => m_objApi.GetBit(intDataId, (short)(intIndex - 1), (short)intBit, ref n, nSubSystem));
			return nValue == 1;
		}

		/// <summary>
		/// Runs one data API read: checks its status, logs it and hands errors to
		/// AllExceptionHandler.
		/// </summary>
		protected T ReadData<T>(string strSource, string strFunctionParameters, ApiRead<T> objRead)
		{
			Monitor.Enter(MonitorObject);
			T value = default(T);
			bool blnError = false;
			strFunctionParameters += string.Format("Subsystem {0} - ", Enum.GetName(typeof(SubSystemEnum), m_intCurrentSubSystem));
			try
			{
				CheckErrorCode(objRead(ref value), strSource + strFunctionParameters);
				return value;
			}
			catch (Exception ex)
			{
				blnError = true;
				AllExceptionHandler(strSource, strFunctionParameters, ex);
			}
			finally
			{
				LogMessage(strSource, strFunctionParameters, string.Format("{0}{1} Return {2},", strSource, strFunctionParameters, value), Enumerations.LoggingLevelEnum.logGet, blnError);
				Monitor.Exit(MonitorObject);
			}
			return value;
		}

		/// <summary>
		/// Opens each subsystem; a nonzero answer marks it invalid for IsValidSubSystem. NC_RUN
		/// must open, and it gives the machine serial number.
		/// </summary>
		protected void OpenSubSystems(string strSource)
		{
			for (int intIndex = 0; intIndex < m_intValidatedSubSystem.Length; intIndex++)
			{
				m_intValidatedSubSystem[intIndex] = m_objApi.Init((short)GetSubSystem((SubSystemEnum)intIndex, strSource, 1));
			}
			if (m_intValidatedSubSystem[(int)SubSystemEnum.NC_RUN] != 0)
			{
				ThrowAE(strSource, "NC is not running or core API cannot be supported by NC yet");
			}
			m_intMachineSerial = ReadData<int>(strSource, "() - ", (ref int n) => m_objApi.GetInt(5916, 0, 0, ref n, 0));
		}

		/// <summary>
		/// Reads the control type and micron option that the controller's setup leaves in the
		/// registry; without them the library cannot tell which control it serves.
		/// </summary>
		private void DetectControlType()
		{
			string strMessage = "detect control type";
			using (RegistryKey objKey = Registry.CurrentUser.OpenSubKey(m_strRegistryThincApi))
			{
				object objControl = objKey == null ? null : objKey.GetValue("OSPCONTROL");
				int intControl;
				if (objControl == null || int.TryParse(objControl.ToString(), out intControl) == false
					|| Enum.IsDefined(typeof(ControlTypeEnum), intControl) == false || intControl == 0)
				{
					ThrowAE(strMessage, string.Format("Cannot detect control type from HKEY_CURRENT_USER\\{0} OSPCONTROL", m_strRegistryThincApi));
				}
				m_enControlType = (ControlTypeEnum)int.Parse(objControl.ToString());
				SetMicronOption(string.Equals(Convert.ToString(objKey.GetValue("MICRON")), "True", StringComparison.OrdinalIgnoreCase));
			}
		}

		private static SecureString ToSecureString(string strValue)
		{
			SecureString objValue = new SecureString();
			foreach (char c in strValue)
			{
				objValue.AppendChar(c);
			}
			return objValue;
		}
	}
}
