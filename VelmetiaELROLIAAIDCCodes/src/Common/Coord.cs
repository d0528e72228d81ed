namespace Velmetia.ELROLIA.AIDCCodes.Common
{
    /// <summary>
    /// A class that keeps <see cref="X"/> and <see cref="Y"/> coordinates in <see langword="int"/> type, as one value.
    /// </summary>
    internal class Coord
    {
        /// <summary>
        /// Main constructor
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        internal Coord(int x, int y) { this.X = x; this.Y = y; }
        /// <summary>
        /// Returns body for debug log. 
        /// </summary>
        /// <returns></returns>
        public override string ToString() { return "X=" + this.X.ToString() + "; Y=" + this.Y.ToString(); }

        /// <summary>
        /// Coordinate X
        /// </summary>
        internal int X { get; private set; }
        /// <summary>
        /// Coordinate Y
        /// </summary>
        internal int Y { get; private set; }
    }
}
