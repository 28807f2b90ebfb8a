/*
 * Wraps one Belnera Salience instance and answers two queries on it: named entities, or the
 * sentiment of a whole text. Both queries first load the text into that same instance with
 * PrepareText and then read results from it, so the prepare step must come before the read. Engine
 * exceptions are logged as warnings and become an empty entity list or a zero sentiment, so
 * callers never see them. Dispose releases the wrapped instance, which this class takes ownership
 * of.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.NLP.Interface;
using Galtarix.NLP.Interface.Diagnostics;
using Belnera;
using Newtonsoft.Json;

namespace Galtarix.NLP.Salience
{
    public class Engine : IEngine
    {
        /// <summary>
        /// Supplied by the constructor and disposed in Dispose, so the Engine owns the instance's
        /// lifetime.
        /// </summary>
        internal readonly global::Belnera.Salience _salience;

        private static readonly Logger Logger = Logger.GetCurrentAssemblyLogger();

        public Engine(global::Belnera.Salience salience)
        {
            _salience = salience;
        }

        public ExtractionResponse ExtractNamedEntities(string text)
        {
            using (Logger.StartNewActivity("ExtractNamedEntities"))
            {
                IList<SalienceEntity> entities;
                try
                {
                    _salience.PrepareText(text);
                    entities = _salience.GetNamedEntities("");
                }
                catch (Exception ex)
                {
                    Logger.LogWarning("Error from engine: " + ex.Message);
                    // An empty list lets the rest of the method run as normal, giving an indented
                    // "[]" as the JSON and no entities.
                    entities = new List<SalienceEntity>();
                }

                Logger.LogVerbose(string.Format("{0} Named Entities returned", entities.Count));
                // Serialises the raw engine entities before mapping, so callers can see fields the
                // mapped model leaves out.
                string json = JsonConvert.SerializeObject(entities, Formatting.Indented);
                // Select is deferred: the mapping runs each time the caller enumerates Entities,
                // which happens after this method has returned. Scores are divided by 100, so a
                // mention score of 85 becomes 0.85. Entity confidence is the average over mentions
                // whose nType is 0; scores of 80 and 60 give 0.7. If there are no such mentions,
                // DefaultIfEmpty adds one zero-score mention, so the result is 0 instead of an
                // exception from Average on an empty sequence. Entities of type "Pattern" report
                // their label as their type.
                IEnumerable<NamedEntity> namedEntities = entities.Select(entity => new NamedEntity
                {
                    Name = entity.sNormalizedForm,
                    Sentiment = entity.fSentimentScore,
                    Mentions = entity.Mentions.Select(mention => new Mention()
                    {
                        Text = mention.Phrase.sText,
                        Confidence = mention.fScore/100,
                        Offset = (int) mention.Phrase.nChar,
                        Length = (int) mention.Phrase.nCharLength,
                        Type = (MentionType) mention.nType,
                    }),
                    Type = entity.sType == "Pattern" ? entity.sLabel : entity.sType,
                    Confidence = entity.Mentions.Where(mention => mention.nType == 0).DefaultIfEmpty(new SalienceMention(){fScore = 0}).Average(mention => mention.fScore/100),
                });
                return new ExtractionResponse
                {
                    EngineOutputAsJson = json,
                    Entities = namedEntities,
                };
            }
        }

        public ExtractSentimentResponse GetTextSentiment(string text)
        {
            using (Logger.StartNewActivity("GetTextSentiment"))
            {
                TextSentiment textSentiment;

                try
                {
                    _salience.PrepareText(text);
                    SalienceSentiment sentiment = _salience.GetDocumentSentiment(true, string.Empty);
                    Logger.LogVerbose(string.Format("{0} Phrase score returned", sentiment.fScore));
                    textSentiment = new TextSentiment
                    {
                        Sentiment = sentiment.fScore,
                    };
                }
                catch (Exception ex)
                {
                    Logger.LogWarning("Error from engine: " + ex.Message);
                    // On failure the sentiment is 0, which looks the same as a neutral result.
                    textSentiment = new TextSentiment
                    {
                        Sentiment = 0d
                    };
                }

                return new ExtractSentimentResponse
                {
                    TextSentiment = textSentiment
                };
            }
        }

        public void Dispose()
        {
            // The null-conditional check means that passing null to the constructor does not make
            // Dispose throw.
            _salience?.Dispose();
        }
    }
}
