using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common
{
    /// <summary>
    /// Extension methods for <see cref="Color"/>
    /// </summary>
    public static class DrawingExtensions
    {
        /// <summary>
        /// Returns color where all components of <paramref name="root"/> color <see cref="Color.A"/> atribute shifted about <paramref name="shift"/>, not <see cref="Color.A"/>
        /// </summary>
        /// <param name="root"></param>
        /// <param name="shift"></param>
        /// <returns></returns>
        public static Color Shift(this Color root, float shift) { float a = root.R + shift; float r = root.G + shift; float g = root.B + shift; return GetColor(root.A, a, r, g); }
        /// <summary>
        /// Returns color whare components of <paramref name="root"/> color <see cref="Color.A"/> atribute are shifted about some value like array: <see cref="Color.R"/> shift about <paramref name="shiftR"/>, <see cref="Color.G"/> shift about <paramref name="shiftG"/>, <see cref="Color.B"/> shift about <paramref name="shiftB"/>, not <see cref="Color.A"/>
        /// </summary>
        /// <param name="root"></param>
        /// <param name="shiftR"></param>
        /// <param name="shiftG"></param>
        /// <param name="shiftB"></param>
        /// <returns></returns>
        public static Color Shift(this Color root, float shiftR, float shiftG, float shiftB)
        {
            // The local names here are shifted by one place, but each one still holds the channel
            // it is read from: a holds red, r holds green and g holds blue.
            float a = root.R + shiftR;
            float r = root.G + shiftG;
            float g = root.B + shiftB;
            return GetColor(root.A, a, r, g);
        }
        /// <summary>
        /// Returns color whare all color components of <paramref name="root"/> color are shifted about some value like array: <see cref="Color.A"/> shift about <paramref name="shiftA"/>, <see cref="Color.R"/> shift about <paramref name="shiftR"/>, <see cref="Color.G"/> shift about <paramref name="shiftG"/>, <see cref="Color.B"/> shift about <paramref name="shiftB"/>
        /// </summary>
        /// <param name="root"></param>
        /// <param name="shiftA"></param>
        /// <param name="shiftR"></param>
        /// <param name="shiftG"></param>
        /// <param name="shiftB"></param>
        /// <returns></returns>
        public static Color Shift(this Color root, float shiftA, float shiftR, float shiftG, float shiftB) { return GetColor(root.A + shiftA, root.R + shiftR, root.G + shiftG, root.B + shiftB); }
        /// <summary>
        /// Returns color from given components, each of them is kept within range 0-255
        /// </summary>
        /// <param name="a"></param>
        /// <param name="r"></param>
        /// <param name="g"></param>
        /// <param name="b"></param>
        /// <returns></returns>
        static Color GetColor(float a, float r, float g, float b)
        {
            // Each channel is clamped to 0..255 before it is passed to Color.FromArgb, which would
            // throw for a value outside that range; fractional parts are cut off, not rounded.
            int na = (a < 0f ? 0 : (a > 255f ? 255 : (int)a));
            int nr = (r < 0f ? 0 : (r > 255f ? 255 : (int)r));
            int ng = (g < 0f ? 0 : (g > 255f ? 255 : (int)g));
            int nb = (b < 0f ? 0 : (b > 255f ? 255 : (int)b));
            return Color.FromArgb(na, nr, ng, nb);
        }
        /// <summary>
        /// Returns color where all components of <paramref name="root"/> color <see cref="Color.A"/> atribute shifted about <paramref name="change"/>, not <see cref="Color.A"/>
        /// </summary>
        /// <param name="root"></param>
        /// <param name="change"></param>
        /// <returns></returns>
        public static Color ChangeColor(this Color root, float change)
        {
            float r = ChangeCC(root.R, change);
            float g = ChangeCC(root.G, change);
            float b = ChangeCC(root.B, change);
            return GetColor(root.A, r, g, b);
        }
        /// <summary>
        /// Returns color where all components of <paramref name="root"/> color <see cref="Color.A"/> atribute are shifted about some value like array: <see cref="Color.R"/> shift about <paramref name="changeR"/>, <see cref="Color.G"/> shift about <paramref name="changeG"/>, <see cref="Color.B"/> shift about <paramref name="changeB"/>, not <see cref="Color.A"/>
        /// </summary>
        /// <param name="root"></param>
        /// <param name="changeR"></param>
        /// <param name="changeG"></param>
        /// <param name="changeB"></param>
        /// <returns></returns>
        public static Color ChangeColor(this Color root, float changeR, float changeG, float changeB)
        {
            float r = ChangeCC(root.R, changeR);
            float g = ChangeCC(root.G, changeG);
            float b = ChangeCC(root.B, changeB);
            return GetColor(root.A, r, g, b);
        }
        /// <summary>
        /// Returns value of <paramref name="colorComponent"/> changed by ratio <paramref name="change"/>. Positive <paramref name="change"/> moves the value towards 255 by that part of the remaining distance, negative <paramref name="change"/> moves the value towards 0 by that part of the value.
        /// </summary>
        /// <param name="colorComponent"></param>
        /// <param name="change"></param>
        /// <returns></returns>
        static float ChangeCC(int colorComponent, float change)
        {
            // A change of zero returns the channel unchanged, and a change between -1 and 1 keeps
            // the result inside 0..255 before it is clamped.
            float result = colorComponent;
            if (change > (float)0f)
            { // Light up
                // For example, 100 with change 0.5 gives 100 + 0.5*155 = 177.5, which GetColor
                // cuts down to 177.
                result = result + (change * (255f - result));
            }
            else if (change < (float)0f)
            { // Darken
                // For example, 100 with change -0.5 gives 50, and change -1 always gives 0.
                result = result - ((-change) * result);
            }
            return result;
        }
        /// <summary>
        /// Vraci barvu posunutou k <paramref name="other"/> barve v komponentrach R,G,B o <paramref name="morph"/> procent (0 - 1), transparence (A) zachova z <paramref name="root"/>
        /// </summary>
        /// <param name="root"></param>
        /// <param name="other"></param>
        /// <param name="morph"></param>
        /// <returns></returns>
        public static Color Morph(this Color root, Color other, float morph)
        {
            float a = root.A;
            // A morph of 0 keeps the root channel and a morph of 1 gives the other channel; values
            // outside that range extrapolate and are then clamped.
            float r = GetMorph(root.R, other.R, morph);
            float g = GetMorph(root.G, other.G, morph);
            float b = GetMorph(root.B, other.B, morph);
            return GetColor(a, r, g, b);
        }
        /// <summary>
        /// Vrací hodnotu <paramref name="root"/> posunutou k hodnotě <paramref name="other"/> o poměr <paramref name="morph"/>
        /// </summary>
        /// <param name="root"></param>
        /// <param name="other"></param>
        /// <param name="morph"></param>
        /// <returns></returns>
        static float GetMorph(float root, float other, float morph) { float o = other - root; return root + (morph * o); }
        /// <summary>
        /// Vraci kontrastni barvu k dane barve: cernou nebo bilou
        /// </summary>
        /// <param name="root"></param>
        /// <returns></returns>
        public static Color Contrast(this Color root)
        {
            // This is a weighted brightness in which green counts most; for white it is 255*3.1 =
            // 790.5, which gives black, and for pure red it is 255, which gives white.
            float rgbSum = (1f * root.R) + (1.4f * root.G) + (0.7f * root.B);
            return (rgbSum >= 310f ? Color.Black : Color.White);
        }
        /// <summary>
        /// Vrací barvu odvozenou od <paramref name="root"/> a posunutou o hodnotu <paramref name="contrast"/> jak dolu, tak nahoru. Barva je vždy "schovaná" v mezích 0-255, maximální rozsah posunu je 127. Při posunu o méně než 127 je zajištěn výrazný kontrast (parametrem contrast v rozmezí 0-127).
        /// </summary>
        /// <param name="root"></param>
        /// <param name="contrast"></param>
        /// <returns></returns>
        public static Color Contrast(this Color root, int contrast)
        {
            float a = root.A;
            float r = GetContrast(root.R, contrast);
            float g = GetContrast(root.G, contrast);
            float b = GetContrast(root.B, contrast);
            return GetColor(a, r, g, b);
        }
        /// <summary>
        /// Returns color differentiated from <paramref name="root"/> by <paramref name="contrastR"/>, <paramref name="contrastG"/> and <paramref name="contrastB"/> colors along the scale. Finnal color is always within 0-255 range, maximal shift range is 127. Small shift (less than 127) guartantees with significant contrast between original and differentiated color.
        /// </summary>
        /// <param name="root"></param>
        /// <param name="contrastR"></param>
        /// <param name="contrastG"></param>
        /// <param name="contrastB"></param>
        /// <returns></returns>
        public static Color Contrast(this Color root, int contrastR, int contrastG, int contrastB)
        {
            float a = root.A;
            float r = GetContrast(root.R, contrastR);
            float g = GetContrast(root.G, contrastG);
            float b = GetContrast(root.B, contrastB);
            return GetColor(a, r, g, b);
        }
        /// <summary>
        /// A dark channel is pushed up and a light one is pushed down; for example, 100 with
        /// contrast 50 gives 150, and 200 gives 150.
        /// </summary>
        static float GetContrast(int root, int contrast) { return (root <= 128 ? root + contrast : root - contrast); }
    }
}
