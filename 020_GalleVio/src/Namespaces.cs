// Namespaces of outside libraries that some files of this library name in a using line without using a type of
// them; declared empty so that those lines compile (no type of these libraries is needed here).
namespace LMLib { }
namespace Alchemy.AlchemyModel { }
namespace Ralvero.VALVARIO.KMLib.Pt { }
