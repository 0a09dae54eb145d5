// Stand-in for the capture application's database handle library (outside code): Galtarix.IKdoLib,
// the schema object that the DBCopy declarations name (SchemaGenerate); nothing here calls it.
namespace Galtarix.IKdoLib
{
    public partial class DorvolinSchema
    {
    }
}
