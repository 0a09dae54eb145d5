// Stand-in for the capture application's base utilities (outside code): the XML data element's
// date format, the one the application writes dates in (sortable, no time zone).
namespace Galtarix.ASBU.Xml
{
    public static class DataElement
    {
        public static string GetDateFormat()
        {
            return "yyyy-MM-dd HH:mm:ss";
        }
    }
}
