/*
 * Delegate types for the Modelierer events. All except PGRefreshDelegate use the sender and
 * EventArgs pattern, each pairing with one PG_Data argument class. PGRefreshDelegate takes no
 * parameters, so its handlers learn neither who raised it nor why.
 */
using Dormebex.CadFoundation;

using Dormebex.Modelierer;
using Dormebex.Modelierer.Geometrie;

namespace Dormebex.Modelierer.PG_Data
{
    public delegate void GetRPGeometryPointsDelegate( object sender, GetRPGeometryPointsEventArgs e );
    public delegate void SetBetongueteDelegate( object sender, SetBetongueteEventArgs e );
    public delegate void SetMasseDelegate( object sender, SetMasseEventArgs e );
    public delegate void SetPosNrDelegate( object sender, SetPosNrEventArgs e );
    public delegate void SetRunningIFDelegate( object sender, SetRunningIFEventArgs e );
    public delegate void SetBillingConnectionStateDelegate( object sender, SetBillingConnectionStateEventArgs e );
    public delegate void StartInputFunctionDelegate( object sender, StartInputFunctionEventArgs e );
    public delegate void UpdateModifiedNOIObjectDelegate( object sender, UpdateModifiedNOIObjectEventArgs e );
    /// <summary>
    /// Has no sender or data, so it only signals that a refresh is due.
    /// </summary>
    public delegate void PGRefreshDelegate();
}
