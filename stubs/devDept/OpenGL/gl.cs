// Stand-in for the OpenGL binding of the devDept CAD library, written from its callers (023_CAD): the calls and
// constants they use. There is no renderer: the calls change nothing, and textures only get numbers.
namespace OpenGL
{
    public static class gl
    {
        public const int LINES = 0x0001;
        public const int LINE_STRIP = 0x0003;
        public const int LINE_STIPPLE = 0x0B24;
        public const int DEPTH_TEST = 0x0B71;
        public const int COLOR_LOGIC_OP = 0x0BF2;
        public const int XOR = 0x1506;

        private static uint _lastTexture;

        public static void Enable(int capability) { }
        public static void Disable(int capability) { }
        public static void LogicOp(int opcode) { }
        public static void LineWidth(float width) { }
        public static void LineStipple(int factor, ushort pattern) { }
        public static void DepthMask(bool flag) { }
        public static void Begin(int mode) { }
        public static void End() { }
        public static void Vertex2d(double x, double y) { }
        public static void Vertex3d(double x, double y, double z) { }
        public static void TexCoord2d(double s, double t) { }
        public static void Color3ub(byte red, byte green, byte blue) { }
        public static void Color4ub(byte red, byte green, byte blue, byte alpha) { }

        /// <summary>Gives the next texture number (only one texture per call is asked for).</summary>
        public static void GenTextures(int n, ref uint texture) => texture = ++_lastTexture;

        public static void BindTexture(int target, uint texture) { }
        public static void DeleteTexture(uint texture) { }
        public static void TexImage2D(int target, int level, int internalFormat, int width, int height, int border, int format, int type, byte[] pixels) { }
        public static void TexParameteri(int target, int name, int value) { }
    }
}
