// Stand-in for the capture application's id translation library (outside code):
// Galtarix.ACIS.IDTranslation. The DBCopy declarations name its map collection; nothing here calls it.
namespace Galtarix.ACIS.IDTranslation
{
    public partial class AcisMapInfoCollection
    {
    }
}
