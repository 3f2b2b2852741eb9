/*
 * Turns an XML device listing into one machine description per Devices/Device element; malformed
 * XML, or a failure partway through, returns only the entries collected before it.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Xml;

namespace MTConnectComponent
{
	public static class MachineDescriptorParser
	{
		public static List<MTConnectMachineDescription> Parse(string url, string xml)
		{
			var list = new List<MTConnectMachineDescription>();
			var doc = new XmlDocument();
			doc.XmlResolver = null;
			try
			{
				doc.LoadXml(xml);
				var ns = new XmlNamespaceManager(doc.NameTable);
				// XPath needs a prefix to match elements in a default namespace, so the root's
				// default namespace is bound to ns1 for the query below.
				ns.AddNamespace("ns1", doc.DocumentElement.GetNamespaceOfPrefix(""));

				var nodes = doc.SelectNodes("//ns1:Devices/ns1:Device", ns);

				if(nodes == null || nodes.Count == 0)
				{
					// No devices found
					return list;
				}

				for(int i = 0; i < nodes.Count; i++)
				{
					var node = nodes.Item(i);
					var name = node.Attributes["name"].Value;
					var desc = new MTConnectMachineDescription();
					desc.Name = name;
					// The trailing slash is trimmed first, so "base/" with name "m" gives
					// "base/m", never "base//m", and "base/m/" stays "base/m".
					if (url.TrimEnd('/').EndsWith(name))
						desc.Address = url.TrimEnd('/');
					else
						desc.Address = url.TrimEnd('/') + "/" + name;
					list.Add(desc);
				}
			}
			catch
			{
				// Malformed or unexpected XML
			}

			return list;
		}
	}
}
