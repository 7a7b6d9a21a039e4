using System;
using System.Collections.Generic;
using System.Drawing;
using devDept.Eyeshot.Entities;
using devDept.Geometry;

namespace devDept.Eyeshot.Entities
{
    /// <summary>Predefined transfer functions of a DicomVolume (see GetDefaultTransferFunction).</summary>
    public enum transferFunctionType
    {
        Default,
        Grayscale,
        HotMetal,
        Bone,
        Rainbow
    }

    /// <summary>Shape of the transfer function between two control points.</summary>
    public enum transferFunctionInterpolationType : byte
    {
        Linear,
        Smoothstep,
        EaseIn,
        EaseOut,
        EaseInOut,
        Exponential,
        Sigmoid,
        Custom
    }

    /// <summary>Maps a position 0..1 between two control points to a blend factor.</summary>
    public delegate double InterpolationCurve(double value01);
}

namespace devDept.Serialization
{
    /// <summary>
    /// Serialisation surrogate of a DicomVolume: the slices, the transfer function keys, the
    /// sampling settings, the 256 curve samples, the half extents and the volume-to-world transform.
    /// </summary>
    public class DicomVolumeSurrogate : EntitySurrogate
    {
        public byte[][] SliceData;
        public Dictionary<byte, int> TransferFunctionKeys;
        public float StepSize;
        public float RgbDiscard;
        public float AlphaDiscard;
        public bool ApplyGammaCorrection;
        public float Gamma;
        public byte TransferFunctionInterpolation;
        public double[] CurveSamples;
        public Point3D VolumeExtent;
        public Transformation VolumeToWorld;

        public DicomVolumeSurrogate(DicomVolume volume) : base(volume)
        {
            SliceData = volume.SliceData;
            // Colours are stored as ARGB values so the surrogate holds plain data only.
            if (volume.TransferFunctionKeys != null)
            {
                TransferFunctionKeys = new Dictionary<byte, int>();
                foreach (var key in volume.TransferFunctionKeys)
                    TransferFunctionKeys[key.Key] = key.Value.ToArgb();
            }
            StepSize = volume.StepSize;
            RgbDiscard = volume.RgbDiscard;
            AlphaDiscard = volume.AlphaDiscard;
            ApplyGammaCorrection = volume.ApplyGammaCorrection;
            Gamma = volume.Gamma;
            TransferFunctionInterpolation = (byte)volume.TransferFunctionInterpolationMode;
            CurveSamples = volume.curveSamples;
            VolumeExtent = volume.volumeExtent;
            VolumeToWorld = volume.volumeToWorld;
        }

        public SortedDictionary<byte, Color> GetTransferFunctionKeys()
        {
            if (TransferFunctionKeys == null)
                return null;
            var keys = new SortedDictionary<byte, Color>();
            foreach (var key in TransferFunctionKeys)
                keys[key.Key] = Color.FromArgb(key.Value);
            return keys;
        }
    }
}
