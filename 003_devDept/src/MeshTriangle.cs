/// <summary>
/// Triangular mesh face.
/// </summary>
/// <typeparam name="T0">The entity type.</typeparam>
internal sealed class MeshTriangle<T0> : MeshFace2<T0, MeshTriangle<T0>> where T0 : EntityBase
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="MeshTriangle{T0}"/> class.
        /// </summary>
        public MeshTriangle()
        {
        }

        #endregion
    }
