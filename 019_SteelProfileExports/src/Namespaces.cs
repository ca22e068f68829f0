// Namespace that SteelProfile_Work.cs names in a using line and that holds nothing it uses.
namespace Dormebex.NemSteelProfile.SteelProfileWork { }
