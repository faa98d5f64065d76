// Stand-in for the TAPIEx WaveEx control (a commercial sound recorder/player that can't be had here).
// It plays and records WAV files with the machine's ALSA tools (aplay, arecord) where they are present;
// without them, playing lasts the file's length in silence and recording writes silent PCM of the time
// it ran, in the format asked for.
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;

namespace TAPIEx.WaveExNet
{
    public enum WAVE_FORMAT_INDEX { FORMAT_PCM_8000_8_MONO, FORMAT_PCM_8000_16_MONO, FORMAT_PCM_16000_16_MONO, FORMAT_PCM_44100_16_STEREO }

    public partial class WaveFormat
    {
        public WAVE_FORMAT_INDEX FormatIndex { get; set; } = WAVE_FORMAT_INDEX.FORMAT_PCM_8000_16_MONO;

        internal int Rate { get { return FormatIndex == WAVE_FORMAT_INDEX.FORMAT_PCM_16000_16_MONO ? 16000 : FormatIndex == WAVE_FORMAT_INDEX.FORMAT_PCM_44100_16_STEREO ? 44100 : 8000; } }
        internal int Bits { get { return FormatIndex == WAVE_FORMAT_INDEX.FORMAT_PCM_8000_8_MONO ? 8 : 16; } }
        internal int Channels { get { return FormatIndex == WAVE_FORMAT_INDEX.FORMAT_PCM_44100_16_STEREO ? 2 : 1; } }
    }

    public partial class WaveExControl : Component
    {
        const string Mapper = "[WAVE_MAPPER]";
        Process player, recorder;
        DateTime playEnds, recordStarted;
        string recordFile;

        public string AboutLicenseKey { get; set; }
        public float Amplification { get; set; }
        public int PlayBufferLength { get; set; }
        public string PlayFormatID { get; set; }
        public bool PlayPaused { get; set; }
        public int PlayPosition { get; set; }
        public int PlayVolume { get; set; }
        public int RecordBufferLength { get; set; }
        public string RecordFormatID { get; set; }
        public bool RecordPaused { get; set; }
        public int RecordTimeOut { get; set; }
        public bool SynchronizeEvents { get; set; }
        public string WaveInDevice { get; set; } = Mapper;
        public int WaveInDeviceID { get; set; } = -1;
        public string WaveOutDevice { get; set; } = Mapper;
        public int WaveOutDeviceID { get; set; } = -1;
        public WaveFormat RecordFormat { get; } = new WaveFormat();

        public int WaveInNumDevs { get { return 1; } }
        public int WaveOutNumDevs { get { return 1; } }
        public string WaveInGetDeviceName(int index) { return Mapper; }
        public string WaveOutGetDeviceName(int index) { return Mapper; }

        public bool IsPlaying
        {
            get { return player != null ? !player.HasExited : DateTime.Now < playEnds; }
        }

        public void Play(string fileName)
        {
            PlayStop();
            if (!File.Exists(fileName)) throw new FileNotFoundException("Wave file not found", fileName);
            player = Start("aplay", "-q \"" + fileName + "\"");
            if (player == null) playEnds = DateTime.Now + Duration(fileName);
        }

        public void PlayStop()
        {
            playEnds = DateTime.MinValue;
            Stop(ref player);
        }

        public void Record(string fileName)
        {
            RecordStop();
            recordFile = fileName;
            recordStarted = DateTime.Now;
            recorder = Start("arecord", string.Format("-q -t wav -f {0} -r {1} -c {2} \"{3}\"", RecordFormat.Bits == 8 ? "U8" : "S16_LE", RecordFormat.Rate, RecordFormat.Channels, fileName));
        }

        public void RecordStop()
        {
            if (recordFile == null) return;
            if (recorder != null) Stop(ref recorder);
            else WriteSilence(recordFile, DateTime.Now - recordStarted);
            recordFile = null;
        }

        static Process Start(string tool, string args)
        {
            try
            {
                var p = Process.Start(new ProcessStartInfo(tool, args) { UseShellExecute = false, RedirectStandardError = true });
                p.WaitForExit(200);
                return p.HasExited && p.ExitCode != 0 ? null : p;
            }
            catch (System.ComponentModel.Win32Exception) { return null; }
        }

        static void Stop(ref Process p)
        {
            if (p == null) return;
            try { if (!p.HasExited) { p.Kill(); p.WaitForExit(); } } catch (InvalidOperationException) { }
            p = null;
        }

        static TimeSpan Duration(string fileName)
        {
            using (var r = new BinaryReader(File.OpenRead(fileName)))
            {
                r.BaseStream.Seek(28, SeekOrigin.Begin);
                int bytesPerSecond = r.ReadInt32();
                return TimeSpan.FromSeconds(bytesPerSecond > 0 ? (r.BaseStream.Length - 44) / (double)bytesPerSecond : 0);
            }
        }

        void WriteSilence(string fileName, TimeSpan length)
        {
            int blockAlign = RecordFormat.Channels * RecordFormat.Bits / 8;
            int data = (int)(length.TotalSeconds * RecordFormat.Rate) * blockAlign;
            using (var w = new BinaryWriter(File.Create(fileName)))
            {
                w.Write("RIFF".ToCharArray()); w.Write(36 + data); w.Write("WAVEfmt ".ToCharArray());
                w.Write(16); w.Write((short)1); w.Write((short)RecordFormat.Channels); w.Write(RecordFormat.Rate);
                w.Write(RecordFormat.Rate * blockAlign); w.Write((short)blockAlign); w.Write((short)RecordFormat.Bits);
                w.Write("data".ToCharArray()); w.Write(data);
                w.Write(new byte[data]);
            }
        }
    }
}
