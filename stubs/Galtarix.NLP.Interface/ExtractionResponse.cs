// Stand-in for the maker's NLP interface library Galtarix.NLP.Interface (not in this tree), written from its callers
// (008, 021, 114): the NLP engine contract, its results, the NLP server's requests and responses, and its logger.
using System.Collections.Generic;

namespace Galtarix.NLP.Interface
{
    /// <summary>
    /// The named entities found in a text, and the engine's own output as JSON.
    /// </summary>
    public class ExtractionResponse
    {
        public string EngineOutputAsJson { get; set; }

        public IEnumerable<NamedEntity> Entities { get; set; }
    }

    public class NamedEntity
    {
        public string Name { get; set; }

        /// <summary>
        /// The entity type, such as Person or Company; for a pattern, the pattern's label.
        /// </summary>
        public string Type { get; set; }

        public double Sentiment { get; set; }

        /// <summary>
        /// From 0 to 1.
        /// </summary>
        public double Confidence { get; set; }

        public IEnumerable<Mention> Mentions { get; set; }
    }

    /// <summary>
    /// Where an entity is mentioned in the text.
    /// </summary>
    public class Mention
    {
        public string Text { get; set; }

        /// <summary>
        /// Character offset and length in the text.
        /// </summary>
        public int Offset { get; set; }

        public int Length { get; set; }

        /// <summary>
        /// From 0 to 1.
        /// </summary>
        public double Confidence { get; set; }

        public MentionType Type { get; set; }
    }

    /// <summary>
    /// The engine's mention type number; a named mention (0) counts for the entity's confidence, other numbers
    /// pass through as the engine gives them.
    /// </summary>
    public enum MentionType
    {
        Named = 0
    }
}
