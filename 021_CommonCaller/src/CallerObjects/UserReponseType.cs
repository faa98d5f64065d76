/*
 * Kinds of user reply: keypad tones or voice.
 */
namespace CommonCaller.CallerObjects
{
    public enum UserReponseType
    {
        DTMF,
        Voice
    }
}
