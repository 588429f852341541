namespace GsaAPI
{
    using Pellenex.Data;
    using System;

    /// <summary>
    /// Spring property fixed to the matrix spring type by both constructors.
    /// </summary>
    public unsafe class MatrixSpringProperty : SpringProperty
    {
        public MatrixSpringProperty() : base(Pellenex.Data.SpringType.ST_MATRIX)
        {
        }

        internal MatrixSpringProperty(Pellenex.Data.CSpringProp* springProp, object owner) : base(springProp, owner, Pellenex.Data.SpringType.ST_MATRIX)
        {
        }

        public int SpringMatrix
        {
            get
            {
                // The matrix reference is held in the native type field and exposed as
                // SpringMatrix.
                int type = this.Wrapped()->GetType();
                GC.KeepAlive(this);
                return type;
            }
            set
            {
                this.Wrapped()->SetType(value);
                GC.KeepAlive(this);
            }
        }
    }
}
