namespace DA.Devices.Controllers
{
    public partial class BaseComm
    {
        /// <summary>
        /// Kind of medium and type of what Read returns, as C strings; the base names none, like
        /// its other defaults.
        /// </summary>
        protected virtual unsafe sbyte* prf_devCommType() { return null; }
        protected virtual unsafe sbyte* prf_readType() { return null; }
    }
}
