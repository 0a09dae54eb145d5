// Stand-in for the MSXML DOM document (outside code, a COM class of MSXML): over System.Xml.
using System.Xml;

namespace Galtarix.MSXML.Interop
{
    public class IXMLDOMDocument : XmlDocument
    {
    }
}
