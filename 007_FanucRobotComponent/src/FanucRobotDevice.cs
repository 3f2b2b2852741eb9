/*
 * Fetches a robot controller's status and register web pages and pulls data out of their <pre>
 * blocks. Both download methods build the URL through AddressSanitizer and set a timeout of 90 *
 * 1000. They return Item1 as success and Item2 as the page text, and any exception becomes (false,
 * empty). ParseRegister turns the register page into a list indexed by register number.
 * ParseStatus sorts the status page's <pre> blocks into named text sections of a
 * ParsedRobotStatus.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using HtmlAgilityPack;
using Predator.Net;

namespace FanucRobotComponent
{
	public class FanucRobotDevice
	{
		public static Tuple<bool, string> DownloadStatusPage(string address, IPredatorWebClient webClient = null)
		{
			Tuple<bool, string> result = new Tuple<bool, string>(false, string.Empty);
			string statusPageContent = "";
			string addressCorrected = "";

			if (webClient == null)
			{
				webClient = new Predator.Net.WebClient();
			}

			// The using block disposes the client even when the caller passed it in, so a supplied
			// client cannot be reused after this call.
			using (webClient)
			{
				try
				{
					addressCorrected = AddressSanitizer.SanitizeStatusAddress(address);
					webClient.Timeout = 90 * 1000;
					statusPageContent = webClient.DownloadString(addressCorrected);
					result = new Tuple<bool, string>(true, statusPageContent);
				}
				catch (Exception)
				{
					result = new Tuple<bool, string>(false, string.Empty);
				}
			}

			return result;
		}

		/// <summary>
		/// Same flow as DownloadStatusPage, but the URL is built with the register page path.
		/// </summary>
		public static Tuple<bool, string> DownloadRegisterPage(string address, IPredatorWebClient webClient = null)
		{
			Tuple<bool, string> result = new Tuple<bool, string>(false, string.Empty);
			string registerPageContent = "";
			string addressCorrected = "";

			if (webClient == null)
			{
				webClient = new Predator.Net.WebClient();
			}

			using (webClient)
			{
				try
				{
					addressCorrected = AddressSanitizer.SanitizeRegisterAddress(address);
					webClient.Timeout = 90 * 1000;
					registerPageContent = webClient.DownloadString(addressCorrected);
					result = new Tuple<bool, string>(true, registerPageContent);
				}
				catch (Exception)
				{
					result = new Tuple<bool, string>(false, string.Empty);
				}
			}

			return result;
		}

		/// <summary>
		/// Item1 is false when the page has no &lt;pre&gt; element or when parsing throws. In both
		/// cases the list is empty, for example when a line yields fewer than two tokens.
		/// ProcessRegisters then finds no value to read.
		/// </summary>
		public static Tuple<bool, List<string>> ParseRegister(string registerPageContent)
		{
			List<string> registerValues = new List<string>();

			try
			{
				HtmlAgilityPack.HtmlDocument htmlDocument = new HtmlAgilityPack.HtmlDocument();
				htmlDocument.LoadHtml(registerPageContent);

				var preElements = htmlDocument.DocumentNode.SelectNodes("//pre");
				if (preElements == null)
				{
					return new Tuple<bool, List<string>>(false, registerValues);
				}

				registerValues = ParseRegisterPreNodes(preElements);
			}
			catch
			{
				return new Tuple<bool, List<string>>(false, registerValues);
			}

			return new Tuple<bool, List<string>>(true, registerValues);
		}

		/// <summary>
		/// Every path returns the same object, already holding the raw page, so a page with no
		/// &lt;pre&gt; element or one that fails to parse still yields a result with its sections
		/// left unset.
		/// </summary>
		public static ParsedRobotStatus ParseStatus(string statusPageContent, StatusPreferences statusPreference)
		{
			ParsedRobotStatus status = new ParsedRobotStatus(statusPreference);
			status.StatusPageContent = statusPageContent;

			try
			{
				HtmlAgilityPack.HtmlDocument htmlDocument = new HtmlAgilityPack.HtmlDocument();
				htmlDocument.LoadHtml(statusPageContent);

				var preElements = htmlDocument.DocumentNode.SelectNodes("//pre");
				if (preElements == null)
				{
					return status;
				}

				status = ParseStatusPreNodes(status, preElements);
			}
			catch
			{
				return status;
			}

			return status;
		}

		/// <summary>
		/// Only the first &lt;pre&gt; block is read. Its text is split into non-empty lines, and
		/// the first and last lines are dropped. Each remaining line is split on brackets, '=',
		/// quotes and spaces, and the second token is kept. For a line shaped like "[3] = 12 'x'"
		/// the tokens are 3, 12 and x, so 12 is added. A value's list position, not any number in
		/// its line, becomes its register number, so data lines must run from register 1 upward
		/// without gaps.
		/// </summary>
		static List<string> ParseRegisterPreNodes(HtmlNodeCollection preNodes)
		{
			List<string> registerValues = new List<string>();

			string registerPage = preNodes[0].InnerHtml;
			var splitPage = registerPage.Split(new char[] { '\n', '\r' }, StringSplitOptions.RemoveEmptyEntries);
			List<string> trimmedPage = new List<string>(splitPage);
			trimmedPage.RemoveAt(0);
			trimmedPage.RemoveAt(trimmedPage.Count - 1);

			registerValues.Add(string.Empty); // Dirty -- Offset IDs by 1 because the fanuc starts at R[1] and we want R[0] to be invalid

			foreach (string entry in trimmedPage)
			{
				var split = entry.Trim().Split(new char[] { '[', ']', '=', '\'', ' ' }, StringSplitOptions.RemoveEmptyEntries);
				string val = split[1];

				registerValues.Add(val);
			}

			return registerValues;
		}

		/// <summary>
		/// Each block is tested against the headings in this order and stored only in the first
		/// section it matches. A block holding two headings goes to the earlier test. A later block
		/// with the same heading overwrites an earlier one, and blocks matching no heading are
		/// ignored. TASK STATES is tested with one colon. The macro test also accepts the spelling
		/// DEFINIIION.
		/// </summary>
		static ParsedRobotStatus ParseStatusPreNodes(ParsedRobotStatus status, HtmlNodeCollection preNodes)
		{
			foreach (var preNode in preNodes)
			{
				if (preNode.InnerHtml.Contains("VERSION INFORMATION::"))
				{
					status.VersionInformationSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("MEMORY USAGE::"))
				{
					status.MemoryUsageSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("TASK STATES:"))
				{
					status.ProgramStatusInformationSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("IO STATUS::"))
				{
					status.IOStatusInformationSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("IO CONFIGURATION::"))
				{
					status.IOConfigurationSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("SAFETY SIGNALS::") || preNode.InnerHtml.Contains("STOP SIGNALS::"))
				{
					status.SafetySignalsSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("CURRENT ROBOT POSITION::"))
				{
					status.CurrentRobotPositionSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("ETHERNET CONFIGURATION::"))
				{
					status.EthernetConfigurationSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("SERIAL PORT CONFIGURATION::"))
				{
					status.PortSetupInformationSection = preNode.InnerHtml;
				}
				else if (preNode.InnerHtml.Contains("MACRO DEFINITION::") || preNode.InnerHtml.Contains("MACRO DEFINIIION::"))
				{
					status.MacroSetupInformationSection = preNode.InnerHtml;
				}
			}

			return status;
		}
	}
}
